-- Starts the record of a stamped CFDI 3.3 of a sale or transfer (evdeRia.clsMantCFDI33.GrabarDatosComprobante33, clsFactura.clsFactura33):
-- what an earlier record of the same comprobante held goes, and its header row is made; the sp_Regrabar...33 and sp_Grabar...33
-- calls fill it. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComprobante33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM Concepto33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    DELETE c FROM ImpuestoRT33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    DELETE c FROM UUIDRelacionado33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    DELETE c FROM Comprobante33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    INSERT INTO Comprobante33 (Almacen, Caja, Operacion, Consecutivo) VALUES (Almacen, Caja, Operacion, Consecutivo);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
