-- Starts the record of a stamped CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.GrabarDatosComprobante32, clsFactura.GenerarCFDI3_2,
-- TipoDeFactura "S"): what an earlier record of the same comprobante held goes, and its header row is made; the sp_Regrabar...32 and
-- sp_Grabar...32 calls fill it. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComprobante32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN TipoDeFactura VARCHAR(1))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM Concepto32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    DELETE c FROM ImpuestoRT32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    DELETE c FROM Comprobante32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    INSERT INTO Comprobante32 (Almacen, Caja, Operacion, Consecutivo, TipoDeFactura) VALUES (Almacen, Caja, Operacion, Consecutivo, TipoDeFactura);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
