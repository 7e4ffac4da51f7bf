-- The currency types ordered by description with their SAT currency (Moneda, from AVI011MON.Clave), its decimals and
-- variation (SAT c_Moneda) and the exchange rates under both names that callers read ("TdeM" table of
-- evdeRia.clsMantProductos.DSDatosGeneralesYCombosDeProductos and clsConsTpoDeMoneda: quabeLio and aviConsPrecios).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TiposDeMonedaPorDescripcionSAT()
BEGIN
    SELECT m.`Tipo de moneda`, COALESCE(m.Clave, '') AS Moneda, m.Descripcion, m.`Valor de cambio compra`, m.`Valor de cambio`,
           m.`Valor de cambio compra` AS ValorDeCompra, m.`Valor de cambio` AS ValorDeVenta,
           COALESCE(s.Decimales, 2) AS Decimales, COALESCE(s.PorcentajeVariacion, 0) AS PorcentajeVariacion
    FROM AVI011MON m
    LEFT JOIN SAT.SATMoneda s ON s.Moneda = m.Clave
    ORDER BY m.Descripcion;
END //
DELIMITER ;
