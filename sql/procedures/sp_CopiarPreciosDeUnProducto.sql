-- Gives a product made as a copy of another the other's prices and taxes in every list (evdeRia.clsMantProductos.
-- CopiarPreciosDelProducto, from quabeLio's frmGrabaEnSP when a copied product is saved): the rows of ProductoAnterior in
-- AVI010PLP and AVI010PLI are written for ProductoNuevo, replacing those it has in the same places.
-- Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CopiarPreciosDeUnProducto(IN ProductoNuevo VARCHAR(50), IN ProductoAnterior VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI010PLP (Producto, Lista, `Diferencia en relacion a lista base`, `Precio de venta`, Descuento,
                           `Impuestos retenidos`, `Impuestos trasladados`, `Aportacion libre`, `Hasta agotar existencias`,
                           `Vigencia desde`, `Vigencia hasta`, `Valor en puntos`, `Cantidad inicial de producto para precio`,
                           `Cantidad final de producto para precio`, `Fecha de actualizacion`)
    SELECT TRIM(ProductoNuevo), l.Lista, l.`Diferencia en relacion a lista base`, l.`Precio de venta`, l.Descuento,
           l.`Impuestos retenidos`, l.`Impuestos trasladados`, l.`Aportacion libre`, l.`Hasta agotar existencias`,
           l.`Vigencia desde`, l.`Vigencia hasta`, l.`Valor en puntos`, l.`Cantidad inicial de producto para precio`,
           l.`Cantidad final de producto para precio`, CURDATE()
    FROM AVI010PLP l WHERE l.Producto = TRIM(ProductoAnterior);
    REPLACE INTO AVI010PLI (Producto, Lista, Secuencia, `Tipo de impuesto`, ClaveImpuesto, Impuesto, Porcentaje, Tasa,
                           `Impuesto calculado`, `Impuesto fijo`)
    SELECT TRIM(ProductoNuevo), i.Lista, i.Secuencia, i.`Tipo de impuesto`, i.ClaveImpuesto, i.Impuesto, i.Porcentaje,
           i.Tasa, i.`Impuesto calculado`, i.`Impuesto fijo`
    FROM AVI010PLI i WHERE i.Producto = TRIM(ProductoAnterior);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
