-- The prices of a product for a sale, by list (tables LDP and LDPXPL of the AVI5m service's DSDatosProductoVenta, read by
-- clsVentas.mdlProcesosGenerales.ArmaEstructuraParaMostrarPrecioDeVenta): every list where it has a price when
-- Cliente is null, else only the list assigned to that customer. The price includes the taxes.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_PreciosDelProductoParaVenta(IN Producto VARCHAR(50), IN Cliente INT)
BEGIN
    SELECT l.Producto, l.Lista, l.`Precio de venta`, l.Descuento, l.`Vigencia desde`, l.`Vigencia hasta`,
           l.`Aportacion libre`, l.`Valor en puntos`,
           l.`Cantidad inicial de producto para precio`, l.`Cantidad final de producto para precio`
    FROM AVI010PLP l
    WHERE l.Producto = TRIM(Producto)
      AND (Cliente IS NULL OR l.Lista = (SELECT COALESCE(c.`Lista de precios asignada`, 0) FROM AVI023CLI c WHERE c.Cliente = Cliente))
    ORDER BY l.Lista;
END //
DELIMITER ;
