-- Customer statement (evdeRia.clsEstadoDeCuenta.EstadoDeCuentaPorCliente, shown by garneLix.ucEstadoDeCuenta):
-- one row with the charges, payments and balance of all the customer's sales.
-- A sale charges its total (amount, taxes and exempt contribution, as ucVenta adds them) and is credited with what its payments (AVI025PAG) kept: paid less the change given back.
-- Dates arrive as yyyy-MM-dd (or yyyy/MM/dd).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EDCSaldoGlobal(IN Cliente INT, IN FechaDesde VARCHAR(10), IN FechaHasta VARCHAR(10))
BEGIN
    SELECT COALESCE(SUM(s.Cargos), 0) AS TotalGlo, COALESCE(SUM(s.Abonos), 0) AS PagosGlo,
           COALESCE(SUM(s.Cargos - s.Abonos), 0) AS SaldoGlo
    FROM (SELECT v.Almacen, v.Caja, v.Operacion, v.`Fecha de venta`, v.`Hora de venta`,
                 v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                     + v.`Global de aportacion excenta` AS Cargos,
                 COALESCE((SELECT SUM(p.`Total pagado` - p.`Cambio entregado`) FROM AVI025PAG p
                           WHERE p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion), 0) AS Abonos
          FROM AVI028V01 v
          WHERE v.Cliente = Cliente) s
    WHERE TRUE;
END //
DELIMITER ;
