-- The sales of a store, of the registers CajaDesde to CajaHasta and the days FechaDesde to FechaHasta (yyyy/MM/dd),
-- that are not cancelled (evdeRia.clsConsOpCaja.ConsultaVentasPorAlmacenYCajaNormales: aviCancTickets lists their
-- Operacion to cancel one).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_VentasPorAlmacenYCajaNormales(IN Almacen INT, IN CajaDesde INT, IN CajaHasta INT,
                                                             IN FechaDesde VARCHAR(10), IN FechaHasta VARCHAR(10))
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.`Fecha de venta`, v.`Hora de venta`
    FROM AVI028V01 v
    WHERE v.Almacen = Almacen AND v.Caja BETWEEN CajaDesde AND CajaHasta AND NOT v.`Venta cancelada`
      AND REPLACE(v.`Fecha de venta`, '-', '/') BETWEEN REPLACE(FechaDesde, '-', '/') AND REPLACE(FechaHasta, '-', '/')
    ORDER BY v.Caja, v.Operacion;
END //
DELIMITER ;
