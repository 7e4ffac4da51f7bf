-- One invoice that the CFDI 4.0 of a credit note relates to (evdeRia.clsMantNDC40.GrabarUUIDRelacionadosNDC40, clsFactura.clsNotaDeCredito40).
-- Status row as sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarUUIDRelacionadosNDC40(IN NotaDeCredito INT,
    IN Secuencia INT,
    IN TipoDeRelacion VARCHAR(2),
    IN UUID VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO UUIDRelacionadoNDC40 (NotaDeCredito, Secuencia, TipoDeRelacion, UUID) VALUES (NotaDeCredito, Secuencia, TipoDeRelacion, UUID);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
