-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "TC"; also evdeRia.clsCorteDeCaja.CorteDeCajaTicketsCancelados):
-- the register's sales of the day between HoraDesde and HoraHasta that were cancelled (aviCancTickets), with their totals.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCTicketsCancelados(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                    IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT v.Operacion, v.`Hora de venta` AS Hora, v.Cliente, c.Nombre,
           v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
               + v.`Global de aportacion excenta` AS TotalImporteDeVenta
    FROM AVI028V01 v
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Venta cancelada`
      AND REPLACE(v.`Fecha de venta`, '/', '-') = REPLACE(Fecha, '/', '-')
      AND v.`Hora de venta` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY v.`Hora de venta`, v.Operacion;
END //
DELIMITER ;
