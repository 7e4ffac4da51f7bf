-- A CFDI that a CFDI 4.0 payment receipt of a credit instalment relates to (evdeRia.clsMantCFDI40PPD.GrabarUUIDRelacionados40PPD,
-- clsFactura.clsFactura40PPD): its place in the list, SAT c_TipoRelacion and UUID. Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarUUIDRelacionados40PPD(IN Credito INT, IN NumeroDeAbono INT, IN Secuencia INT, IN TipoDeRelacion VARCHAR(2),
    IN UUID VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO UUIDRelacionado40PPD (Credito, NumeroDeAbono, Secuencia, TipoDeRelacion, UUID)
    VALUES (Credito, NumeroDeAbono, Secuencia, TipoDeRelacion, UUID);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
