-- Receivables summary for a date (evdeRia.clsMantCXC.DSInformacionDeCobranza table "Resumen"; syroLia.ucCXCDiaria): what is still
-- owed on pending instalments due before, on and after Fecha (yyyy-MM-dd). An instalment is pending until it is paid (amount
-- and date of payment) and, when the credit's sale was invoiced (CFDI version), its payment complement is issued (series and
-- folio), as syroLia's ObtenerInformacionDeAbono counts it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtieneCobranzaRetActFut(IN Fecha VARCHAR(10))
BEGIN
    SELECT COALESCE(SUM(CASE WHEN TRIM(b.`Fecha de cobro`) < Fecha THEN b.`Importe del cobro` - b.`Importe de abono` END), 0) AS TotalPorPagarRetrazado,
           COALESCE(SUM(CASE WHEN TRIM(b.`Fecha de cobro`) = Fecha THEN b.`Importe del cobro` - b.`Importe de abono` END), 0) AS TotalAPagarHoy,
           COALESCE(SUM(CASE WHEN TRIM(b.`Fecha de cobro`) > Fecha THEN b.`Importe del cobro` - b.`Importe de abono` END), 0) AS TotalPorPagarFuturo
    FROM AVI044COB b
    JOIN AVI043CXC c ON c.Credito = b.Credito
    LEFT JOIN AVI028V01 v ON v.Almacen = c.Almacen AND v.Caja = c.Caja AND v.Operacion = c.Operacion
    WHERE NOT (b.`Importe de abono` > 0 AND TRIM(COALESCE(b.`Fecha de abono`, '')) > ''
               AND (TRIM(COALESCE(v.`Version de factura`, '')) = ''
                    OR (TRIM(COALESCE(b.`Letra de factura`, '')) > '' AND b.Factura IS NOT NULL)));
END //
DELIMITER ;
