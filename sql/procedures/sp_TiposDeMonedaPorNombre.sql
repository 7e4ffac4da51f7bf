-- Currencies by name under their SAT code (Clave), with the buying rate (evdeRia.clsConsTpoDeMoneda.ConsultaTiposDeMonedaPorNombre;
-- clsCapturarPago.ucCapturaDePago's currency combos, which look for "MXN" and read ValorDeCompra). A currency whose description fits no SAT
-- currency (sp_GrabarTipoDeMoneda) has no code: it goes under its number, by which sp_ConsultaHistorialTipoDeCambioTDM also finds it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TiposDeMonedaPorNombre()
BEGIN
    SELECT COALESCE(NULLIF(m.Clave, ''), CAST(m.`Tipo de moneda` AS CHAR)) AS Moneda, m.Descripcion,
           m.`Valor de cambio compra` AS ValorDeCompra
    FROM AVI011MON m
    ORDER BY m.Descripcion;
END //
DELIMITER ;
