-- Cancels (Movimiento 1) or restores (Movimiento 0) a sale (evdeRia.clsMantOpCaja.CancelarDescancelarVenta, from
-- aviCancTickets): marks "Venta cancelada" with who did it and when, and gives the products of its lines back to
-- the store's stock (AVI010EXI) or takes them out again. A sale already in that state is left as it is.
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CancelarDescancelarVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Movimiento INT,
                                                        IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Operacion AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI028V01 v WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion) THEN
        SELECT 'ERROR' AS Resultado, Operacion AS Llave, 'La venta no existe' AS `Codigo de error`;
    ELSEIF (SELECT v.`Venta cancelada` FROM AVI028V01 v
            WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion) = (Movimiento = 1) THEN
        SELECT 'ERROR' AS Resultado, Operacion AS Llave,
               IF(Movimiento = 1, 'La venta ya estaba cancelada', 'La venta no estaba cancelada') AS `Codigo de error`;
    ELSE
        START TRANSACTION;
        UPDATE AVI028V01 v
        SET v.`Venta cancelada` = (Movimiento = 1), v.Usuario = Usuario, v.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
        UPDATE AVI010EXI e
        JOIN (SELECT d.Producto, SUM(d.Cantidad) AS Cantidad
              FROM AVI028V02 d
              WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion
              GROUP BY d.Producto) s ON s.Producto = e.Producto
        SET e.Existencia = e.Existencia + IF(Movimiento = 1, s.Cantidad, -s.Cantidad)
        WHERE e.Almacen = Almacen;
        COMMIT;
        SELECT 'OK' AS Resultado, Operacion AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
