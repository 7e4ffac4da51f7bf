-- A product's price in one list (evdeRia.clsMantListasDePrecios.ConsultaListasDePreciosPorProductoYLista, read by
-- clsCapturarPrecios.ucCapturarPrecios); no row when the product has no price there. Porcentaje is the list's percentage with its
-- sign, as sp_PorcGeneralesPorNumero answers it (aviMantPorcGenerales keeps it already negative for the sign '-');
-- the taxes are those saved for the product and list (AVI010PLI); "Precio final" is the price less the discount and
-- "Precio menos impuestos" that less the taxes. The code arrives as Char(50), padded with spaces, hence the TRIM.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaListasDePreciosPorProductoYLista(IN Producto VARCHAR(50), IN ListaDePrecios INT)
BEGIN
    SELECT x.Lista, x.`Grava impuestos`, x.`Precio de venta`, x.Porcentaje, x.`Diferencia en relacion a lista base`,
           x.Descuento, x.`Impuestos retenidos`, x.`Impuestos trasladados`,
           ROUND(x.`Precio final` - x.`Impuestos retenidos` - x.`Impuestos trasladados`, 6) AS `Precio menos impuestos`,
           x.`Precio final`, x.`Hasta agotar existencias`, x.`Vigencia desde`, x.`Vigencia hasta`, x.`Valor en puntos`,
           x.`Cantidad inicial de producto para precio`, x.`Cantidad final de producto para precio`
    FROM (SELECT l.Lista, l.`Precio de venta`, l.`Diferencia en relacion a lista base`, l.Descuento,
                 COALESCE(IF(g.Signo = '-', -ABS(g.Porcentaje), ABS(g.Porcentaje)), 0) AS Porcentaje,
                 EXISTS (SELECT 1 FROM AVI010PLI i WHERE i.Producto = l.Producto AND i.Lista = l.Lista
                                                    AND TRIM(i.ClaveImpuesto) <> '') AS `Grava impuestos`,
                 COALESCE((SELECT SUM(i.`Impuesto fijo`) FROM AVI010PLI i WHERE i.Producto = l.Producto
                                  AND i.Lista = l.Lista AND i.`Tipo de impuesto` = 'R'), 0) AS `Impuestos retenidos`,
                 COALESCE((SELECT SUM(i.`Impuesto calculado`) FROM AVI010PLI i WHERE i.Producto = l.Producto
                                  AND i.Lista = l.Lista AND i.`Tipo de impuesto` = 'T'), 0) AS `Impuestos trasladados`,
                 ROUND(IF(l.Descuento > 0, l.`Precio de venta` - l.`Precio de venta` * l.Descuento / 100,
                          l.`Precio de venta`), 6) AS `Precio final`,
                 l.`Hasta agotar existencias`,
                 DATE_FORMAT(l.`Vigencia desde`, '%Y-%m-%d') AS `Vigencia desde`,
                 DATE_FORMAT(l.`Vigencia hasta`, '%Y-%m-%d') AS `Vigencia hasta`,
                 l.`Valor en puntos`, l.`Cantidad inicial de producto para precio`,
                 l.`Cantidad final de producto para precio`
          FROM AVI010PLP l
          LEFT JOIN AVI015PLP g ON g.Lista = l.Lista
          WHERE l.Producto = TRIM(Producto) AND l.Lista = ListaDePrecios) x;
END //
DELIMITER ;
