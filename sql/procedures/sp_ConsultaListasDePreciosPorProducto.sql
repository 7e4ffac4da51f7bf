-- The price lists of a product (evdeRia.clsMantListasDePrecios.ConsultaListasDePreciosPorProducto): with Todas every
-- list of AVI015PLP, with the product's difference and price where it has one (else 0), otherwise only the lists
-- where the product has a price; no rows for a code that AVI010PRO does not hold. Read by clsCapturarPrecios.ucCapturarPrecios
-- (statistics chart), quabeLio and aviListasDePrecios (list grids).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaListasDePreciosPorProducto(IN Producto VARCHAR(50), IN Todas BOOLEAN)
BEGIN
    SELECT g.Lista, g.Descripcion, g.Porcentaje, g.Signo, g.`Mostrar como opcion de precio`, g.`Cantidad de producto`,
           COALESCE(l.`Diferencia en relacion a lista base`, 0) AS `Diferencia en relacion a lista base`,
           COALESCE(l.`Precio de venta`, 0) AS `Precio de venta`, COALESCE(l.Descuento, 0) AS Descuento,
           -- aviListasDePrecios's grid: the product, the price less the discount %, the taxes, the free contribution, "Precio final"
           -- (price less the discount plus the contribution, as clsCapturaLDP.frmCapturaLDP computes it) and the discount's validity.
           -- The taxes are those kept for the product and list in AVI010PLI (clsCapturarPrecios saves them there, as
           -- sp_ConsultaListasDePreciosPorProductoYLista reads them), else those clsCapturaLDP.frmCapturaLDP keeps in AVI010PLP.
           TRIM(Producto) AS Producto,
           ROUND(IF(l.Descuento > 0, l.`Precio de venta` - l.`Precio de venta` * l.Descuento / 100,
                    COALESCE(l.`Precio de venta`, 0)), 6) AS `Precio menos descuento`,
           COALESCE(i.Retenidos, l.`Impuestos retenidos`, 0) AS `Impuestos retenidos`,
           COALESCE(i.Trasladados, l.`Impuestos trasladados`, 0) AS `Impuestos trasladados`,
           COALESCE(l.`Aportacion libre`, 0) AS `Aportacion libre`,
           ROUND(IF(l.Descuento > 0, l.`Precio de venta` - l.`Precio de venta` * l.Descuento / 100,
                    COALESCE(l.`Precio de venta`, 0)) + COALESCE(l.`Aportacion libre`, 0), 6) AS `Precio final`,
           COALESCE(l.`Hasta agotar existencias`, 0) AS `Hasta agotar existencias`,
           DATE_FORMAT(l.`Vigencia desde`, '%Y-%m-%d') AS `Vigencia desde`,
           DATE_FORMAT(l.`Vigencia hasta`, '%Y-%m-%d') AS `Vigencia hasta`
    FROM AVI015PLP g
    LEFT JOIN AVI010PLP l ON l.Lista = g.Lista AND l.Producto = TRIM(Producto)
    LEFT JOIN (SELECT t.Lista, SUM(IF(t.`Tipo de impuesto` = 'R', t.`Impuesto fijo`, 0)) AS Retenidos,
                      SUM(IF(t.`Tipo de impuesto` = 'T', t.`Impuesto calculado`, 0)) AS Trasladados
               FROM AVI010PLI t
               WHERE t.Producto = TRIM(Producto) AND TRIM(t.ClaveImpuesto) <> ''
               GROUP BY t.Lista) i ON i.Lista = l.Lista
    WHERE EXISTS (SELECT 1 FROM AVI010PRO p WHERE p.Producto = TRIM(Producto))
      AND (COALESCE(Todas, 0) <> 0 OR l.Producto IS NOT NULL)
    ORDER BY g.Lista;
END //
DELIMITER ;
