-- Takes a product out of a sale (evdeRia.clsMantOpCaja.EliminarElProductoDeLaVenta, clsRevisionDeVentas): its lines
-- (AVI028V02) and their taxes (AVI028IRT) go, and the sale's totals (AVI028V01) drop by what the lines carried.
-- Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error" (the sale has no such product, or it failed).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EliminarElProductoDeLaVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Producto VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Operacion AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI028V02 d WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion
                                               AND TRIM(d.Producto) = TRIM(Producto)) THEN
        SELECT 'NOK' AS Resultado, Operacion AS Llave, 'La venta no tiene ese producto' AS `Codigo de error`;
    ELSE
        START TRANSACTION;
        UPDATE AVI028V01 v
        JOIN (SELECT SUM(d.`Importe de venta`) AS Importe, SUM(d.`Importe de descuento`) AS Descuento,
                     SUM(d.`Impuestos retenidos`) AS Retenidos, SUM(d.`Impuestos trasladados`) AS Trasladados,
                     SUM(d.`Importe de aportacion excenta`) AS Aportacion
              FROM AVI028V02 d
              WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND TRIM(d.Producto) = TRIM(Producto)) s
        SET v.`Global de importe de venta` = v.`Global de importe de venta` - s.Importe,
            v.`Global importe de descuento` = v.`Global importe de descuento` - s.Descuento,
            v.`Total de impuestos retenidos` = v.`Total de impuestos retenidos` - s.Retenidos,
            v.`Total de impuestos trasladados` = v.`Total de impuestos trasladados` - s.Trasladados,
            v.`Global de aportacion excenta` = v.`Global de aportacion excenta` - s.Aportacion
        WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
        DELETE i FROM AVI028IRT i
        JOIN AVI028V02 d ON d.Almacen = i.Almacen AND d.Caja = i.Caja AND d.Operacion = i.Operacion AND d.Secuencia = i.Secuencia
        WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND TRIM(d.Producto) = TRIM(Producto);
        DELETE d FROM AVI028V02 d
        WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND TRIM(d.Producto) = TRIM(Producto);
        COMMIT;
        SELECT 'OK' AS Resultado, Operacion AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
