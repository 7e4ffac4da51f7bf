-- The products that have a price in one list (evdeRia.clsMantListasDePrecios.ConsultaListasDePreciosPorLista), with
-- the columns of aviListasDePrecios.ucListasDePrecios's grid: "Precio menos descuento" is the price less the discount % and
-- "Precio final" that plus the free contribution, as clsCapturaLDP.frmCapturaLDP computes it. The taxes are those kept for the
-- product and list in AVI010PLI, as sp_ConsultaListasDePreciosPorProducto answers them.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaListasDePreciosPorLista(IN ListaDePrecios INT)
BEGIN
    SELECT x.*, ROUND(x.`Precio menos descuento` + x.`Aportacion libre`, 6) AS `Precio final`
    FROM (SELECT l.Lista, l.Producto, l.`Diferencia en relacion a lista base`, l.`Precio de venta`, l.Descuento,
                 ROUND(IF(l.Descuento > 0, l.`Precio de venta` - l.`Precio de venta` * l.Descuento / 100,
                          l.`Precio de venta`), 6) AS `Precio menos descuento`,
                 COALESCE(i.Retenidos, l.`Impuestos retenidos`) AS `Impuestos retenidos`,
                 COALESCE(i.Trasladados, l.`Impuestos trasladados`) AS `Impuestos trasladados`,
                 l.`Aportacion libre`, l.`Hasta agotar existencias`,
                 DATE_FORMAT(l.`Vigencia desde`, '%Y-%m-%d') AS `Vigencia desde`,
                 DATE_FORMAT(l.`Vigencia hasta`, '%Y-%m-%d') AS `Vigencia hasta`
          FROM AVI010PLP l
          LEFT JOIN (SELECT t.Producto, SUM(IF(t.`Tipo de impuesto` = 'R', t.`Impuesto fijo`, 0)) AS Retenidos,
                            SUM(IF(t.`Tipo de impuesto` = 'T', t.`Impuesto calculado`, 0)) AS Trasladados
                     FROM AVI010PLI t
                     WHERE t.Lista = ListaDePrecios AND TRIM(t.ClaveImpuesto) <> ''
                     GROUP BY t.Producto) i ON i.Producto = l.Producto
          WHERE l.Lista = ListaDePrecios) x
    ORDER BY x.Producto;
END //
DELIMITER ;
