-- Receivables matrix (evdeRia.clsMantCXC.DSInformacionDeCobranza table "Matriz"; syroLia.ucCXCDiaria): one row per credit with
-- pending instalments (pending as in sp_ObtieneCobranzaRetActFut): Cliente, Nombre, Credito, Saldo insoluto (what the credit
-- still owes), Importe de abono (due on its next pending instalment), the CFDI version, series and folio of the sale's invoice
-- ('' when not invoiced), then one column per date with a pending instalment, named by the date (yyyy-MM-dd) and holding it
-- where the credit has one due then, else ''. Fecha is the caller's date; every date is listed.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtieneMatrizDeCobranza(IN Fecha VARCHAR(10))
BEGIN
    DECLARE Columnas TEXT;
    DECLARE Consulta TEXT;
    DROP TEMPORARY TABLE IF EXISTS CobrosPendientes;
    CREATE TEMPORARY TABLE CobrosPendientes AS
        SELECT b.Credito, b.NumeroDeAbono, TRIM(b.`Fecha de cobro`) AS FechaDeCobro, b.`Importe del cobro` - b.`Importe de abono` AS Importe
        FROM AVI044COB b
        JOIN AVI043CXC c ON c.Credito = b.Credito
        LEFT JOIN AVI028V01 v ON v.Almacen = c.Almacen AND v.Caja = c.Caja AND v.Operacion = c.Operacion
        WHERE NOT (b.`Importe de abono` > 0 AND TRIM(COALESCE(b.`Fecha de abono`, '')) > ''
                   AND (TRIM(COALESCE(v.`Version de factura`, '')) = ''
                        OR (TRIM(COALESCE(b.`Letra de factura`, '')) > '' AND b.Factura IS NOT NULL)));
    SET SESSION group_concat_max_len = 1000000;
    SELECT COALESCE(GROUP_CONCAT(CONCAT(', MAX(CASE WHEN p.FechaDeCobro = ', QUOTE(f.FechaDeCobro), ' THEN p.FechaDeCobro ELSE '''' END) AS `',
                                        REPLACE(f.FechaDeCobro, '`', '``'), '`') ORDER BY f.FechaDeCobro SEPARATOR ''), '')
    INTO Columnas
    FROM (SELECT DISTINCT s.FechaDeCobro FROM CobrosPendientes s) f;
    SET Consulta = CONCAT(
        'SELECT c.Cliente, COALESCE(TRIM(cl.Nombre), '''') AS Nombre, c.Credito, ',
        '       (SELECT SUM(b.`Importe del cobro` - b.`Importe de abono`) FROM AVI044COB b WHERE b.Credito = c.Credito) AS `Saldo insoluto`, ',
        '       (SELECT s.Importe FROM CobrosPendientes s WHERE s.Credito = c.Credito ORDER BY s.NumeroDeAbono LIMIT 1) AS `Importe de abono`, ',
        '       COALESCE(TRIM(v.`Version de factura`), '''') AS `Version de factura`, COALESCE(TRIM(v.`Letra de factura`), '''') AS `Letra de factura`, ',
        '       CASE WHEN v.`Numero de Factura` > 0 THEN CAST(v.`Numero de Factura` AS CHAR) ELSE '''' END AS Factura', Columnas,
        ' FROM CobrosPendientes p JOIN AVI043CXC c ON c.Credito = p.Credito ',
        'LEFT JOIN AVI023CLI cl ON cl.Cliente = c.Cliente ',
        'LEFT JOIN AVI028V01 v ON v.Almacen = c.Almacen AND v.Caja = c.Caja AND v.Operacion = c.Operacion ',
        'GROUP BY c.Cliente, cl.Nombre, c.Credito, v.`Version de factura`, v.`Letra de factura`, v.`Numero de Factura` ',
        'ORDER BY Nombre, c.Cliente, c.Credito');
    EXECUTE IMMEDIATE Consulta;
    DROP TEMPORARY TABLE CobrosPendientes;
END //
DELIMITER ;
