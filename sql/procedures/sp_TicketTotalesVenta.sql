-- The totals of a sale for its ticket (evdeRia.clsDatosTicket.DatosTicketTotales; table Impuestos of aviCancTickets
-- clsDSTicket): amount, discount, taxes, total, what was paid at the register (AVI025PAG, Consecutivo 0) and whether the
-- sale is cancelled. No row when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TicketTotalesVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT v.`Global de importe de venta` AS Subtotal, v.`Global importe de descuento` AS Descuento,
           v.`Total de impuestos retenidos` AS `Impuestos retenidos`, v.`Total de impuestos trasladados` AS `Impuestos trasladados`,
           v.`Global de aportacion excenta` AS `Aportacion excenta`,
           v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
               + v.`Global de aportacion excenta` AS Total,
           COALESCE(p.`Total pagado`, 0) AS `Total pagado`, COALESCE(p.`Cambio entregado`, 0) AS `Cambio entregado`,
           v.`Venta cancelada`
    FROM AVI028V01 v
    LEFT JOIN AVI025PAG p ON p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion AND p.Consecutivo = 0
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
END //
DELIMITER ;
