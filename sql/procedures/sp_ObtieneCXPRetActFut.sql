-- Accounts payable summary for a date (evdeRia.clsMantCXP.DSInformacionDeCXP table "Resumen", ConsultaAdeudosRHF; fendaRex.ucCXPDiaria):
-- unpaid scheduled amounts before, on and after Fecha (yyyy-MM-dd). An instalment is paid when it has an amount and a date of payment;
-- a cancelled account (AVI045CXP.Estatus 1) owes nothing.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtieneCXPRetActFut(IN Fecha VARCHAR(10))
BEGIN
    SELECT COALESCE(SUM(CASE WHEN TRIM(c.`Fecha programada`) < Fecha THEN c.`Importe programado` END), 0) AS TotalPorPagarRetrazado,
           COALESCE(SUM(CASE WHEN TRIM(c.`Fecha programada`) = Fecha THEN c.`Importe programado` END), 0) AS TotalAPagarHoy,
           COALESCE(SUM(CASE WHEN TRIM(c.`Fecha programada`) > Fecha THEN c.`Importe programado` END), 0) AS TotalPorPagarFuturo
    FROM AVI045CDP c
    WHERE NOT (c.`Importe de abono` > 0 AND TRIM(COALESCE(c.`Fecha de abono`, '')) > '')
      AND NOT EXISTS (SELECT 1 FROM AVI045CXP x WHERE x.Proveedor = c.Proveedor AND x.Cuenta = c.Cuenta AND x.Estatus = 1);
END //
DELIMITER ;
