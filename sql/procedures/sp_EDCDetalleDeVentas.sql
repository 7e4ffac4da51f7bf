-- Customer statement (evdeRia.clsEstadoDeCuenta.EstadoDeCuentaPorCliente, shown by garneLix.ucEstadoDeCuenta):
-- a row per sale of the customer from FechaDesde to FechaHasta, with its charge, its payments (what they kept, less the change given back) and what is left.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EDCDetalleDeVentas(IN Cliente INT, IN FechaDesde VARCHAR(10), IN FechaHasta VARCHAR(10))
BEGIN
    SELECT s.`Fecha de venta` AS FechaDeVenta, s.`Hora de venta` AS HoraDeVenta, s.Almacen, s.Caja, s.Operacion,
           s.Cargos, s.Abonos, s.Cargos - s.Abonos AS Saldo
    FROM (SELECT v.Almacen, v.Caja, v.Operacion, v.`Fecha de venta`, v.`Hora de venta`,
                 v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                     + v.`Global de aportacion excenta` AS Cargos,
                 COALESCE((SELECT SUM(p.`Total pagado` - p.`Cambio entregado`) FROM AVI025PAG p
                           WHERE p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion), 0) AS Abonos
          FROM AVI028V01 v
          WHERE v.Cliente = Cliente) s
    WHERE REPLACE(s.`Fecha de venta`, '/', '-') BETWEEN REPLACE(FechaDesde, '/', '-') AND REPLACE(FechaHasta, '/', '-')
    ORDER BY s.`Fecha de venta`, s.`Hora de venta`, s.Almacen, s.Caja, s.Operacion;
END //
DELIMITER ;
