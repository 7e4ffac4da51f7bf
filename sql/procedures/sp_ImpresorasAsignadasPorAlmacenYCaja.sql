-- The printers of a register, one row per kind of print that the register keeps (tickets, notes, invoices), with
-- the register's choice where it has one (evdeRia.clsMantImpresoras.ListaDeImpresorasAsignadas, aviCajas.ucCajas); a
-- register not yet saved gets the kinds with no printer.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ImpresorasAsignadasPorAlmacenYCaja(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT t.Secuencia, t.`Tipo de impresion`,
           COALESCE(CASE t.Secuencia WHEN 1 THEN c.`Seleccionar impresora de tickets` WHEN 2 THEN c.`Seleccionar impresora de notas`
                    ELSE c.`Seleccionar impresora de facturas` END, 0) AS `Seleccionar impresora`,
           CASE t.Secuencia WHEN 1 THEN c.`Nombre impresora de tickets` WHEN 2 THEN c.`Nombre impresora de notas`
                ELSE c.`Nombre impresora de facturas` END AS `Nombre impresora`,
           CASE t.Secuencia WHEN 1 THEN c.`Ruta impresora de tickets` WHEN 2 THEN c.`Ruta impresora de notas`
                ELSE c.`Ruta impresora de facturas` END AS `Ruta impresora`
    FROM (SELECT 1 AS Secuencia, 'Tickets' AS `Tipo de impresion` UNION ALL SELECT 2, 'Notas' UNION ALL SELECT 3, 'Facturas') t
    LEFT JOIN AVI003CAJ c ON c.Almacen = Almacen AND c.Caja = Caja
    ORDER BY t.Secuencia;
END //
DELIMITER ;
