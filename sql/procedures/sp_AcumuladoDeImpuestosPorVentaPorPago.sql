-- The taxes of a sale by tax as sp_AcumuladoDeImpuestosPorVenta gives them, with the part of them an instalment of its credit
-- pays (DSDatosParaFacturar40PPD, table ImpuestosPorAbono; the ImpuestosDR / ImpuestosP of the receipt): BaseParcial and
-- ImpuestoParcial are the base and tax in the same proportion as what was paid on the instalment to the credit's total, and the
-- exchange rate is the one the sale's stamped CFDI 4.0 invoice keeps (1 without one).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AcumuladoDeImpuestosPorVentaPorPago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN NumeroDeAbono INT)
BEGIN
    DECLARE vProporcion DECIMAL(18,10) DEFAULT 0;
    SELECT COALESCE(b.`Importe de abono` / NULLIF(c.`Total a cobrar`, 0), 0) INTO vProporcion
    FROM AVI043CXC c
    JOIN AVI044COB b ON b.Credito = c.Credito AND b.NumeroDeAbono = NumeroDeAbono
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion
    LIMIT 1;
    SELECT i.`Tipo de impuesto` AS TipoDeImpuesto, i.Llave, i.Impuesto, i.ClaveImpuesto, i.TipoFactor, i.Porcentaje AS Tasa,
           SUM(t.Base) AS BaseAcumulada, SUM(t.Importe) AS ImpuestoAcumulado,
           ROUND(SUM(t.Base) * vProporcion, 2) AS BaseParcial, ROUND(SUM(t.Importe) * vProporcion, 2) AS ImpuestoParcial,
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
