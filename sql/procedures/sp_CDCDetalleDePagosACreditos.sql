-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "DDPC"): the payments scheduled (AVI025PAG, Consecutivo above 0,
-- "Fecha programada") for the sales the register made on credit on the day between HoraDesde and HoraHasta, with what each
-- has paid so far; cancelled sales are left out.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCDetalleDePagosACreditos(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                          IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT v.Operacion, v.Cliente, c.Nombre, p.Consecutivo, p.`Fecha programada` AS FechaProgramada,
           p.`Total a pagar` AS TotalAPagar, p.`Total pagado` - p.`Cambio entregado` AS TotalPagado
    FROM AVI028V01 v
    JOIN AVI025PAG p ON p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion AND p.Consecutivo > 0
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Venta a credito` AND NOT v.`Venta cancelada`
      AND REPLACE(v.`Fecha de venta`, '/', '-') = REPLACE(Fecha, '/', '-')
      AND v.`Hora de venta` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY v.Operacion, p.Consecutivo;
END //
DELIMITER ;
