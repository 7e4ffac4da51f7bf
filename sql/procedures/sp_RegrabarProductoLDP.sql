-- Rewrites a product's price in one list from the price-list row dialog (evdeRia.clsMantListasDePrecios.
-- RegrabarProductoLDP, called by clsCapturaLDP.frmCapturaLDP when aviListasDePrecios.ucListasDePrecios edits a row): price, discount %, taxes,
-- free contribution, "until stock runs out", the discount's validity (yyyy-MM-dd text, empty for none), points and the
-- update date; the difference against the base list and the quantity range stay as they are. The product's taxes in
-- that list (AVI010PLI, where aviListasDePrecios and clsCapturarPrecios read them) take the new totals, each tax in proportion to its rate
-- among those of its kind. ActualizarEnCascada and AplicarPorcentaje are taken but not acted on: no caller sends a
-- cascade (clsCapturaLDP's _AplicarCascada is never set).
-- Status row: Resultado 'OK', or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarProductoLDP(IN ActualizarEnCascada BOOLEAN, IN AplicarPorcentaje CHAR(1),
    IN Producto VARCHAR(50), IN Lista INT, IN PrecioDeVenta DOUBLE, IN Descuento DOUBLE, IN ImpuestosRetenidos DOUBLE,
    IN ImpuestosTrasladados DOUBLE, IN AportacionLibre DOUBLE, IN HastaAgotarExistencias BOOLEAN,
    IN VigenciaDesde VARCHAR(10), IN VigenciaHasta VARCHAR(10), IN FechaDeActualizacion VARCHAR(10), IN ValorEnPuntos DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI010PLP l WHERE l.Producto = TRIM(Producto) AND l.Lista = Lista) THEN
        SELECT 'NOK' AS Resultado, 'El producto no tiene precio en esa lista' AS `Codigo de error`;
    ELSE
        UPDATE AVI010PLP l
        SET l.`Precio de venta` = PrecioDeVenta, l.Descuento = Descuento, l.`Impuestos retenidos` = ImpuestosRetenidos,
            l.`Impuestos trasladados` = ImpuestosTrasladados, l.`Aportacion libre` = AportacionLibre,
            l.`Hasta agotar existencias` = COALESCE(HastaAgotarExistencias, 0),
            l.`Vigencia desde` = NULLIF(TRIM(VigenciaDesde), ''), l.`Vigencia hasta` = NULLIF(TRIM(VigenciaHasta), ''),
            l.`Valor en puntos` = ValorEnPuntos, l.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE l.Producto = TRIM(Producto) AND l.Lista = Lista;
        UPDATE AVI010PLI i
        JOIN (SELECT t.`Tipo de impuesto` AS Tipo, SUM(t.Tasa) AS Tasas, COUNT(*) AS Cuantos FROM AVI010PLI t
              WHERE t.Producto = TRIM(Producto) AND t.Lista = Lista AND TRIM(t.ClaveImpuesto) <> ''
              GROUP BY t.`Tipo de impuesto`) s ON s.Tipo = i.`Tipo de impuesto`
        SET i.`Impuesto calculado` = IF(s.Tipo = 'T', ROUND(ImpuestosTrasladados * IF(s.Tasas > 0, i.Tasa / s.Tasas, 1 / s.Cuantos), 6), 0),
            i.`Impuesto fijo` = IF(s.Tipo = 'R', ROUND(ImpuestosRetenidos * IF(s.Tasas > 0, i.Tasa / s.Tasas, 1 / s.Cuantos), 6), 0)
        WHERE i.Producto = TRIM(Producto) AND i.Lista = Lista AND TRIM(i.ClaveImpuesto) <> '';
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
