-- The invoices (type I, Comprobante40) that the lines of a credit note credit, by their UUID (table FOrigenI of
-- evdeRia.clsFacturacion.DSDatosParaNotaDeCredito40, clsFactura.clsNotaDeCredito40: the first row's Moneda, TipoCambio and Decimales,
-- two for the currencies these invoices use).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_InformacionFacturasOrigenTipoI(IN NotaDeCredito INT)
BEGIN
    SELECT d.Consecutivo, f.Almacen, f.Caja, f.Operacion, f.serie AS Serie, f.folio AS Folio, f.Complemento_UUID AS UUID, f.total AS Total,
           COALESCE(NULLIF(f.Moneda, ''), 'MXN') AS Moneda, COALESCE(NULLIF(f.TipoCambio, ''), '1') AS TipoCambio, 2 AS Decimales
    FROM AVI027NDD d
    JOIN Comprobante40 f ON f.Complemento_UUID = d.UUID
    WHERE d.`Nota de credito` = NotaDeCredito
    ORDER BY d.Consecutivo;
END //
DELIMITER ;
