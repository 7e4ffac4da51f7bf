-- Accounts payable matrix (evdeRia.clsMantCXP.DSInformacionDeCXP table "Matriz", fendaRex.ucCXPDiaria): one row per supplier
-- account with unpaid instalments: Proveedor, Nombre, Cuenta, Saldo insoluto (unpaid total), Importe de abono and Operacion
-- (amount and number of the next unpaid instalment), then one column per date with an unpaid instalment, named by the date
-- (yyyy-MM-dd) and holding it where the account owes on that date, else ''. Fecha is the caller's date; every date is listed.
-- A cancelled account (AVI045CXP.Estatus 1) owes nothing.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtieneMatrizDeCXP(IN Fecha VARCHAR(10))
BEGIN
    DECLARE Columnas TEXT;
    DECLARE Consulta TEXT;
    SET SESSION group_concat_max_len = 1000000;
    SELECT COALESCE(GROUP_CONCAT(CONCAT(', MAX(CASE WHEN d.Fecha = ', QUOTE(f.Fecha), ' THEN d.Fecha ELSE '''' END) AS `',
                                        REPLACE(f.Fecha, '`', '``'), '`') ORDER BY f.Fecha SEPARATOR ''), '')
    INTO Columnas
    FROM (SELECT DISTINCT TRIM(c.`Fecha programada`) AS Fecha FROM AVI045CDP c
          WHERE NOT (c.`Importe de abono` > 0 AND TRIM(COALESCE(c.`Fecha de abono`, '')) > '')
            AND NOT EXISTS (SELECT 1 FROM AVI045CXP x WHERE x.Proveedor = c.Proveedor AND x.Cuenta = c.Cuenta AND x.Estatus = 1)) f;
    SET Consulta = CONCAT(
        'WITH Pendientes AS (SELECT c.Proveedor, c.Cuenta, c.`Numero de pago` AS Pago, TRIM(c.`Fecha programada`) AS Fecha, ',
        '                           c.`Importe programado` AS Importe FROM AVI045CDP c ',
        '                    WHERE NOT (c.`Importe de abono` > 0 AND TRIM(COALESCE(c.`Fecha de abono`, '''')) > '''') ',
        '                      AND NOT EXISTS (SELECT 1 FROM AVI045CXP x WHERE x.Proveedor = c.Proveedor AND x.Cuenta = c.Cuenta AND x.Estatus = 1)), ',
        '     Siguiente AS (SELECT Proveedor, Cuenta, MIN(Pago) AS Pago FROM Pendientes GROUP BY Proveedor, Cuenta) ',
        'SELECT d.Proveedor, COALESCE(TRIM(p.Nombre), '''') AS Nombre, d.Cuenta, SUM(d.Importe) AS `Saldo insoluto`, ',
        '       MAX(CASE WHEN d.Pago = s.Pago THEN d.Importe END) AS `Importe de abono`, s.Pago AS Operacion', Columnas,
        ' FROM Pendientes d JOIN Siguiente s ON s.Proveedor = d.Proveedor AND s.Cuenta = d.Cuenta ',
        'LEFT JOIN AVI014PRV p ON p.Proveedor = d.Proveedor ',
        'GROUP BY d.Proveedor, p.Nombre, d.Cuenta, s.Pago ORDER BY Nombre, d.Proveedor, d.Cuenta');
    EXECUTE IMMEDIATE Consulta;
END //
DELIMITER ;
