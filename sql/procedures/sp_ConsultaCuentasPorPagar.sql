-- The saved accounts of a supplier of one kind (evdeRia.clsMantCXP.ConsultaCuentasPorPagar, jalsaRa.ucCuentasPorPagar):
-- TipoDeRegistro '-' with a balance to pay, '=' paid, '+' overpaid, of the standing accounts, and 'C' the cancelled ones.
-- Total pagado is the sum of the payments of its calendar; Saldo = Total a pagar - Anticipo - Total pagado. An account whose capture was not saved has no Fecha.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCuentasPorPagar(IN Proveedor INT, IN TipoDeRegistro CHAR(1))
BEGIN
    SELECT t.* FROM (
        SELECT c.Cuenta, c.Fecha, c.Nota, c.`Letra de factura`, c.Factura, c.`Fecha de factura`, c.`Total a pagar`, c.Anticipo,
               COALESCE(p.Pagado, 0) AS `Total pagado`, c.`Total a pagar` - c.Anticipo - COALESCE(p.Pagado, 0) AS Saldo
        FROM AVI045CXP c
        LEFT JOIN (SELECT d.Cuenta, SUM(d.`Importe de abono`) AS Pagado FROM AVI045CDP d
                   WHERE d.Proveedor = Proveedor GROUP BY d.Cuenta) p ON p.Cuenta = c.Cuenta
        WHERE c.Proveedor = Proveedor AND c.Fecha IS NOT NULL AND (c.Estatus = 1) = (TipoDeRegistro = 'C')) t
    WHERE TipoDeRegistro = 'C' OR (TipoDeRegistro = '-' AND t.Saldo > 0) OR (TipoDeRegistro = '=' AND t.Saldo = 0) OR (TipoDeRegistro = '+' AND t.Saldo < 0)
    ORDER BY t.Cuenta;
END //
DELIMITER ;
