-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "DDD"; also evdeRia.clsCorteDeCaja.CorteDeCajaDetalleDeDocumentos):
-- the documents (cheques, cards, transfers: AVI025DOC) handed in at the register for its sales of the day (payment Consecutivo 0)
-- between HoraDesde and HoraHasta; cancelled sales are left out.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCDetalleDeDocumentos(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                      IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT d.FormaDePago, d.Institucion, d.Documento, d.Valor, v.Cliente, c.Nombre, d.Operacion, d.Consecutivo
    FROM AVI025DOC d
    JOIN AVI028V01 v ON v.Almacen = d.Almacen AND v.Caja = d.Caja AND v.Operacion = d.Operacion
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Consecutivo = 0 AND NOT v.`Venta cancelada`
      AND REPLACE(v.`Fecha de venta`, '/', '-') = REPLACE(Fecha, '/', '-')
      AND v.`Hora de venta` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY d.FormaDePago, d.Operacion, d.Secuencia;
END //
DELIMITER ;
