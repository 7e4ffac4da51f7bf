-- One currency type with its exchange rates, found by what its callers send: the SAT code (Clave) that clsCapturarPago.ucCapturaDePago,
-- aviListasDePrecios.ucListasDePrecios (the product's currency as quabeLio stores it) and clsFactura send, or the number that AviBancos.ucTiposDeMoneda sends
-- (evdeRia.clsMantTpoDeMoneda.ConsultaDatosTipoDeMoneda, clsConsTpoDeMoneda.ConsultaDatosTiposDeMoneda,
-- clsFacturacion.DSDatosParaFacturar); no row when none fits. The last columns repeat the rates under the names that clsCapturarPago
-- ucCapturaDePago, aviListasDePrecios.ucListasDePrecios and clsFactura's invoice read, with the decimals of its SAT currency.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaHistorialTipoDeCambioTDM(IN TipoDeMoneda VARCHAR(3))
BEGIN
    SELECT m.*, m.`Valor de cambio compra` AS `Valor a la compra`,
           m.`Valor de cambio compra` AS ValorDeCompra, m.`Valor de cambio` AS ValorDeVenta, COALESCE(s.Decimales, 2) AS Decimales
    FROM AVI011MON m
    LEFT JOIN SAT.SATMoneda s ON s.Moneda = m.Clave
    WHERE m.Clave = TRIM(TipoDeMoneda)
       OR (TRIM(TipoDeMoneda) REGEXP '^[0-9]+$' AND m.`Tipo de moneda` = CAST(TRIM(TipoDeMoneda) AS INT));
END //
DELIMITER ;
