-- The taxes of a sale added up by tax (AVI028IRT with AVI015IMP; DSDatosParaFacturar40PPD, table AcumuladoDeImpuestos, from which
-- clsFactura tells whether the receipt's related document carries taxes): type (R withheld / T transferred), name, SAT c_Impuesto and
-- c_TipoFactor, rate, base and tax amount, and the sale's exchange rate: the one its stamped CFDI 4.0 invoice keeps, as
-- sp_DatosVenta40PPD gives it (1 without one).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AcumuladoDeImpuestosPorVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT i.`Tipo de impuesto` AS TipoDeImpuesto, i.Llave, i.Impuesto, i.ClaveImpuesto, i.TipoFactor, i.Porcentaje AS Tasa,
           SUM(t.Base) AS BaseAcumulada, SUM(t.Importe) AS ImpuestoAcumulado,
           COALESCE(CAST((SELECT NULLIF(f.TipoCambio, '') FROM Comprobante40 f WHERE f.Almacen = Almacen AND f.Caja = Caja
                          AND f.Operacion = Operacion AND f.Complemento_UUID > '' AND NOT f.Cancelada ORDER BY f.Consecutivo DESC LIMIT 1)
                         AS DECIMAL(18,6)), 1) AS TipoDeCambio
    FROM AVI028IRT t
    JOIN AVI015IMP i ON i.Llave = t.Llave
    WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion
    GROUP BY i.`Tipo de impuesto`, i.Llave, i.Impuesto, i.ClaveImpuesto, i.TipoFactor, i.Porcentaje
    ORDER BY i.`Tipo de impuesto`, i.Llave;
END //
DELIMITER ;
