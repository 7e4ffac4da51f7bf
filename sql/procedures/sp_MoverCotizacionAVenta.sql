-- Makes a quotation of the store the sale Operacion of the register (opened by sp_GrabarVenta): its customer, seller and
-- lines, with their taxes (as the taxes of the catalogue, AVI015IMP, with their kind, SAT key and rate), and the sale's
-- totals (evdeRia.clsMantOpCaja.MoverCotizacionAVenta; clsVentas.ucCaja when a quotation is loaded); the lines take
-- their quantities out of the store's stock (AVI010EXI), as sp_GrabarVentaDetalle does. The quotation stays.
-- Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_MoverCotizacionAVenta(IN OperacionC BIGINT, IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Usuario VARCHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI028V01 v JOIN AVI028C01 c ON c.Almacen = Almacen AND c.Operacion = OperacionC
    SET v.Cliente = c.Cliente, v.`Sub Cliente` = c.`Sub Cliente`, v.Vendedor = c.Vendedor, v.`Porcentaje de comision` = c.`Porcentaje de comision`,
        v.`Global de importe de venta` = c.`Global de importe de cotizacion`, v.`Global importe de descuento` = c.`Global importe de descuento`,
        v.`Total de impuestos retenidos` = c.`Total de impuestos retenidos`, v.`Total de impuestos trasladados` = c.`Total de impuestos trasladados`,
        v.`Global de aportacion excenta` = c.`Global de aportacion excenta`, v.Usuario = COALESCE(NULLIF(TRIM(Usuario), ''), v.Usuario)
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    INSERT INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, `Precio unitario`,
                           `Precio unitario con impuestos`, `Importe de venta`, `Importe de venta con impuestos`, `Importe de descuento`,
                           `Impuestos retenidos`, `Impuestos trasladados`, `Importe de aportacion excenta`, `Valor significativo`,
                           `Lista de precios`, `Puntos por venta`)
    SELECT Almacen, Caja, Operacion, d.Secuencia, d.Producto, LEFT(d.Descripcion, 100), d.Cantidad, LEFT(COALESCE(d.Unidad, ''), 20),
           d.`Precio unitario`, d.`Precio unitario con impuestos`, d.`Importe de cotizacion`, d.`Importe de cotizacion con impuestos`,
           d.`Importe de descuento`, d.`Impuestos retenidos`, d.`Impuestos trasladados`, d.`Importe de aportacion excenta`,
           d.`Valor significativo`, d.`Lista de precios`, d.`Valor en puntos`
    FROM AVI028C02 d WHERE d.Almacen = Almacen AND d.Operacion = OperacionC;
    UPDATE AVI010EXI e
    JOIN (SELECT d.Producto, SUM(d.Cantidad) AS Cantidad FROM AVI028C02 d
          WHERE d.Almacen = Almacen AND d.Operacion = OperacionC GROUP BY d.Producto) s ON s.Producto = e.Producto
    SET e.Existencia = e.Existencia - s.Cantidad
    WHERE e.Almacen = Almacen;
    INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe)
    SELECT Almacen, Caja, Operacion, t.Secuencia,
           (SELECT i.Llave FROM AVI015IMP i WHERE i.`Tipo de impuesto` = t.`Tipo de impuesto` AND i.ClaveImpuesto = t.ClaveImpuesto
                                              AND ROUND(i.Porcentaje, 4) = ROUND(t.Tasa, 4) ORDER BY i.Llave LIMIT 1),
           t.Base, t.Importe
    FROM AVI028CIT t WHERE t.Almacen = Almacen AND t.Operacion = OperacionC;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
