-- One CFDI that a CFDI 3.3 of a sale relates to (evdeRia.clsMantCFDI33.GrabarUUIDRelacionados33, clsFactura.clsFactura33). Status row as
-- sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarUUIDRelacionados33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN TipoDeRelacion VARCHAR(2), IN UUID VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO UUIDRelacionado33 (Almacen, Caja, Operacion, Consecutivo, Secuencia, TipoDeRelacion, UUID)
    VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia, TipoDeRelacion, UUID);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
