-- One currency type with its exchange rates, found by what its callers send: the SAT code (Clave) that 019 ucCapturaDePago,
-- 051 ucListasDePrecios (the product's currency as 012 stores it) and 020 send, or the number that 062 ucTiposDeMoneda sends
-- (evdeRia.clsMantTpoDeMoneda.ConsultaDatosTipoDeMoneda, clsConsTpoDeMoneda.ConsultaDatosTiposDeMoneda,
-- clsFacturacion.DSDatosParaFacturar); no row when none fits. The last columns repeat the rates under the names that 019
-- ucCapturaDePago, 051 ucListasDePrecios and 020's invoice read, with the decimals of its SAT currency.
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
