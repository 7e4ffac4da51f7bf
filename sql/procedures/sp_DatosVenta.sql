-- One sale: a row per line, each carrying the header, customer and seller (evdeRia.clsMantOpCaja.DatosVenta,
-- shown by garneLix.ucVenta; table Venta of evdeRia.clsFacturacion.DSDatosParaFacturar, whose first row gives clsFactura
-- the invoice already made and the CFDI header data). No row when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.`Fecha de venta`, v.`Hora de venta`,
           v.Vendedor, ven.Nombre AS NombreDelVendedor,
           v.Cliente, c.Nombre, v.`Sub Cliente`, c.Empresa, c.`Lista de precios asignada`,
           v.`Global de importe de venta`, v.`Global importe de descuento`,
           v.`Total de impuestos retenidos`, v.`Total de impuestos trasladados`, v.`Global de aportacion excenta`,
           d.Secuencia, d.Producto, d.Descripcion, d.Cantidad, d.Unidad,
           d.`Precio unitario`, d.`Precio unitario con impuestos`, d.`Importe de venta`, d.`Importe de venta con impuestos`,
           d.`Importe de descuento`, d.`Numero de serie`, d.`Impuestos retenidos`, d.`Impuestos trasladados`,
           d.`Importe de aportacion excenta`, d.`Valor significativo`, d.`Lista de precios`, d.`Puntos por venta`,
           v.`Numero de Factura`, v.`Letra de factura`, v.`Fecha de factura`, v.`Version de factura`, v.`Condiciones de pago`,
           v.`Numero de pagos`, v.Observaciones,
           v.Exportacion, v.Periodicidad, v.Meses, v.`Año`
    FROM AVI028V01 v
    JOIN AVI028V02 d ON d.Almacen = v.Almacen AND d.Caja = v.Caja AND d.Operacion = v.Operacion
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    LEFT JOIN AVI049VEN ven ON ven.Vendedor = v.Vendedor
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion
    ORDER BY d.Secuencia;
END //
DELIMITER ;
