-- The SAT tax rates of one kind, R retention or T transfer (all with an empty kind), for the tax grids of the price
-- capture (clsCapturarPrecios.ucCapturarPrecios) and product capture (jalsaRa) (evdeRia.clsMantImpuestos.ConsultaDatosImpuestos, SAT
-- database). Porcentaje carries the rate's key, ValorMaximo its rate in percent.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosImpuestos(IN TipoDeImpuesto CHAR(1))
BEGIN
    SELECT t.Impuesto, t.Llave AS Porcentaje, t.Nombre AS Descripcion, t.`Rango o fijo` AS RangoOFijo,
           t.`Valor minimo` AS ValorMinimo, t.`Valor maximo` AS ValorMaximo, t.Factor, t.`Local o federal` AS LocalOFederal
    FROM SATTasaOCuota t
    WHERE (COALESCE(TRIM(TipoDeImpuesto), '') = '')
       OR (TipoDeImpuesto = 'T' AND t.Traslado = 1)
       OR (TipoDeImpuesto = 'R' AND t.Retencion = 1)
    ORDER BY t.Llave;
END //
DELIMITER ;
