-- The taxes of each line of a credit note (table NdCImpuestos of evdeRia.clsFacturacion.DSDatosParaNotaDeCredito40, clsFactura
-- clsNotaDeCredito40): per line (Consecutivo), the taxes of the credited invoice (ImpuestoRT40 of its UUID in Comprobante40) in the
-- share that the line's Importe is of the invoice's total, grouped by tax and rate; Tasa as a percentage.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosNotaDeCreditoImpuestos(IN NotaDeCredito INT)
BEGIN
    SELECT d.Consecutivo, t.TipoDeImpuesto AS `Tipo de impuesto`, t.impuesto AS Impuesto, t.TipoFactor, t.tasa * 100 AS Tasa,
           t.ClaveImpuesto, t.Porcentaje, ROUND(SUM(t.Base) * d.Importe / f.total, 2) AS Base,
           ROUND(SUM(t.importe) * d.Importe / f.total, 2) AS Importe
    FROM AVI027NDD d
    JOIN Comprobante40 f ON f.Complemento_UUID = d.UUID AND f.total <> 0
    JOIN ImpuestoRT40 t ON t.Almacen = f.Almacen AND t.Caja = f.Caja AND t.Operacion = f.Operacion AND t.Consecutivo = f.Consecutivo
    WHERE d.`Nota de credito` = NotaDeCredito
    GROUP BY d.Consecutivo, t.TipoDeImpuesto, t.impuesto, t.TipoFactor, t.tasa, t.ClaveImpuesto, t.Porcentaje, d.Importe, f.total
    ORDER BY d.Consecutivo, t.TipoDeImpuesto;
END //
DELIMITER ;
