-- One CFDI that the CFDI 3.3 payment receipt of an instalment relates to (evdeRia.clsMantCFDI33PPD.GrabarUUIDRelacionados33PPD, clsFactura
-- clsFactura33PPD). Status row as sp_GrabarDatosComprobante33PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarUUIDRelacionados33PPD(IN Credito INT, IN NumeroDeAbono INT, IN Secuencia INT,
    IN TipoDeRelacion VARCHAR(2), IN UUID VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO UUIDRelacionado33PPD (Credito, NumeroDeAbono, Secuencia, TipoDeRelacion, UUID)
    VALUES (Credito, NumeroDeAbono, Secuencia, TipoDeRelacion, UUID);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
