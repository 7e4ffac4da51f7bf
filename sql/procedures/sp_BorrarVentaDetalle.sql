-- Removes one line of a sale with its taxes, gives its quantity back to the store's stock (AVI010EXI), and brings the
-- sale's totals down to the lines left (evdeRia.clsMantOpCaja.BorrarVentaDetalle; clsVentas.ucCaja when a line is
-- deleted or modified). Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarVentaDetalle(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Producto VARCHAR(50), IN Secuencia INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI010EXI e JOIN AVI028V02 d ON d.Producto = e.Producto
    SET e.Existencia = e.Existencia + d.Cantidad
    WHERE e.Almacen = Almacen AND d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.Secuencia = Secuencia
      AND d.Producto = TRIM(Producto);
    DELETE FROM AVI028V02 WHERE AVI028V02.Almacen = Almacen AND AVI028V02.Caja = Caja AND AVI028V02.Operacion = Operacion
                            AND AVI028V02.Secuencia = Secuencia AND AVI028V02.Producto = TRIM(Producto);
    DELETE FROM AVI028IRT WHERE AVI028IRT.Almacen = Almacen AND AVI028IRT.Caja = Caja AND AVI028IRT.Operacion = Operacion
                            AND AVI028IRT.Secuencia = Secuencia;
    UPDATE AVI028V01 v
    SET v.`Global de importe de venta` = (SELECT COALESCE(SUM(d.`Importe de venta`), 0) FROM AVI028V02 d
                                          WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0),
        v.`Global importe de descuento` = (SELECT COALESCE(SUM(d.`Importe de descuento`), 0) FROM AVI028V02 d
                                           WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0),
        v.`Total de impuestos retenidos` = (SELECT COALESCE(SUM(d.`Impuestos retenidos`), 0) FROM AVI028V02 d
                                            WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0),
        v.`Total de impuestos trasladados` = (SELECT COALESCE(SUM(d.`Impuestos trasladados`), 0) FROM AVI028V02 d
                                              WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0),
        v.`Global de aportacion excenta` = (SELECT COALESCE(SUM(d.`Importe de aportacion excenta`), 0) FROM AVI028V02 d
                                            WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0)
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
