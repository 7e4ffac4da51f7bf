-- What a customer owes on its sales, as "Total Cobrado": their totals less what their payments paid (as sp_EDCSaldoGlobal
-- counts them); 0 for a customer without sales. evdeRia.clsMantClientes.DSInformacionGeneralCliente; brireBex
-- ucConsultaInformacion subtracts it from the credit limit.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_SaldoEnCreditoPorCliente(IN Cliente INT)
BEGIN
    SELECT Cliente AS Cliente,
           COALESCE(SUM(v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                        + v.`Global de aportacion excenta`
                        - COALESCE((SELECT SUM(p.`Total pagado`) FROM AVI025PAG p
                                    WHERE p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion), 0)), 0) AS `Total Cobrado`,
           -- clsVentas: the same debt as Saldo, and the customer's limits to be warned of it or denied credit (its alarm).
           COALESCE(SUM(v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                        + v.`Global de aportacion excenta`
                        - COALESCE((SELECT SUM(p.`Total pagado`) FROM AVI025PAG p
                                    WHERE p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion), 0)), 0) AS Saldo,
           (SELECT c.`Limite para notificacion de adeudo` FROM AVI023CLI c WHERE c.Cliente = Cliente) AS `Limite para notificacion de adeudo`,
           (SELECT c.`Limite para negacion de credito` FROM AVI023CLI c WHERE c.Cliente = Cliente) AS `Limite para negacion de credito`
    FROM AVI028V01 v
    WHERE v.Cliente = Cliente;
END //
DELIMITER ;
