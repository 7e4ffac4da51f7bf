-- Deletes a sale with all that hangs on it (evdeRia.clsMantOpCaja.EliminarElRegistroDeVenta, clsRevisionDeVentas):
-- collections, receivables, documents, payments, line taxes, lines and the header, in the order aviBorraInformacion
-- uses. Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error" (no such sale, or the deletion failed).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EliminarElRegistroDeVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Operacion AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI028V01 v WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion) THEN
        SELECT 'NOK' AS Resultado, Operacion AS Llave, 'La venta no existe' AS `Codigo de error`;
    ELSE
        START TRANSACTION;
        DELETE t FROM AVI044COB t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI043CXC t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI025DOC t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI025PAG t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI028IRT t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI028V02 t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        DELETE t FROM AVI028V01 t WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion;
        COMMIT;
        SELECT 'OK' AS Resultado, Operacion AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
