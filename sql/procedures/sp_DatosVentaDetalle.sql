-- The lines of a sale with the SAT keys of their products and the currency they were sold in, for its invoice
-- (evdeRia.clsFacturacion.DSDatosParaFacturar, table VentaDetalle of clsFactura). Precio unitario is without taxes; Importe
-- de descuento is per unit.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVentaDetalle(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT d.Secuencia, d.Producto, d.Descripcion, d.Cantidad, d.Unidad, d.`Precio unitario`, d.`Precio unitario con impuestos`,
           d.`Importe de venta`, d.`Importe de venta con impuestos`, d.`Importe de descuento`, d.`Numero de serie`,
           d.`Impuestos retenidos`, d.`Impuestos trasladados`, d.`Importe de aportacion excenta`,
           p.ClaveProdServ, p.ClaveUnidad, COALESCE(d.Moneda, p.Moneda, 'MXN') AS Moneda
    FROM AVI028V02 d
    LEFT JOIN AVI010PRO p ON p.Producto = d.Producto
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion
    ORDER BY d.Secuencia;
END //
DELIMITER ;
