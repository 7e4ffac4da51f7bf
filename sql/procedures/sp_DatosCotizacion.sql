-- A quotation that is not cancelled, one row per line carrying its header, seller's name and commission (table Cotizacion of
-- evdeRia.clsMantCotizaciones.DSDatosCotizacion; clsVentas.clsCargarCotizacion puts it on the screen of the register or
-- of the quotations; table Cotizacion of clsFacturacion.DSDatosParaTraslado, the header of clsFactura's transfer voucher). A quotation
-- without lines gives one row with its header and blank lines. No row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosCotizacion(IN Almacen INT, IN Operacion BIGINT)
BEGIN
    SELECT c.Almacen, c.Operacion, c.`Fecha de cotizacion`, c.`Hora de cotizacion`, c.Cliente, c.`Sub Cliente`, c.Vendedor,
           ven.Nombre AS `Nombre del vendedor`, c.`Porcentaje de comision`, c.Observaciones,
           c.`Global importe de descuento`,
           d.Secuencia, d.Producto, d.ClaveProdServ, d.Descripcion, d.Cantidad, d.Unidad, d.ClaveUnidad, d.TipoDeMoneda,
           d.`Precio unitario`, d.`Precio unitario con impuestos`, d.`Impuestos retenidos`, d.`Impuestos trasladados`,
           d.`Importe de descuento`, d.`Importe de aportacion excenta`, d.`Importe de cotizacion`,
           d.`Importe de cotizacion con impuestos`, d.`Porcentaje de descuento`, d.`Lista de precios`, d.`Valor significativo`,
           d.`Numero de serie`, d.`Valor en puntos`
    FROM AVI028C01 c
    LEFT JOIN AVI028C02 d ON d.Almacen = c.Almacen AND d.Operacion = c.Operacion
    LEFT JOIN AVI049VEN ven ON ven.Vendedor = c.Vendedor
    WHERE c.Almacen = Almacen AND c.Operacion = Operacion AND c.`Operacion cancelada` = 0
    ORDER BY d.Secuencia;
END //
DELIMITER ;
