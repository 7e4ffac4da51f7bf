-- A VIEW, not a procedure (kept here because create.sh loads procedures/ after tables/): each quotation line with its
-- header, customer name (Nombre) and seller name. clsBuscarCotizacion.ucBuscarCotizacion selects from it with its
-- own SQL text (DISTINCT Top 100 ... where [Operacion cancelada] = 0, filtered by Vendedor, Cliente and Fecha).
CREATE OR REPLACE VIEW sp_CotizacionesYCotizacionesDetalleDatosCompletos AS
SELECT c.Almacen, c.Operacion, c.`Fecha de cotizacion`, c.`Hora de cotizacion`,
       c.Cliente, cli.Nombre, c.`Sub Cliente`, c.Vendedor, ven.Nombre AS `Nombre del vendedor`, c.`Porcentaje de comision`,
       c.`Global de importe de cotizacion`, c.`Global importe de descuento`,
       c.`Total de impuestos retenidos`, c.`Total de impuestos trasladados`, c.`Global de aportacion excenta`,
       c.Observaciones, c.`Operacion cancelada`, c.Usuario,
       d.Secuencia, d.Fecha, d.Producto, d.ClaveProdServ, d.Descripcion, d.Cantidad, d.Unidad, d.ClaveUnidad, d.TipoDeMoneda,
       d.`Precio unitario`, d.`Precio unitario con impuestos`, d.`Impuestos retenidos`, d.`Impuestos trasladados`,
       d.`Importe de descuento`, d.`Importe de aportacion excenta`, d.`Importe de cotizacion`,
       d.`Importe de cotizacion con impuestos`, d.`Porcentaje de descuento`, d.`Lista de precios`,
       d.`Valor significativo`, d.`Numero de serie`, d.`Valor en puntos`
FROM AVI028C01 c
JOIN AVI028C02 d ON d.Almacen = c.Almacen AND d.Operacion = c.Operacion
LEFT JOIN AVI023CLI cli ON cli.Cliente = c.Cliente
LEFT JOIN AVI049VEN ven ON ven.Vendedor = c.Vendedor;
