-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "DDDC"): the documents (AVI025DOC) handed in for payments on credit
-- sales (Consecutivo above 0) taken on the day between HoraDesde and HoraHasta. The report sends no store or register, so it
-- lists those of every register.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCDetalleDeDocumentosACredito(IN Fecha VARCHAR(10), IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT d.Almacen, d.Caja, d.FormaDePago, d.Institucion, d.Documento, d.Valor, v.Cliente, c.Nombre, d.Operacion, d.Consecutivo
    FROM AVI025DOC d
    JOIN AVI025PAG p ON p.Almacen = d.Almacen AND p.Caja = d.Caja AND p.Operacion = d.Operacion AND p.Consecutivo = d.Consecutivo
    JOIN AVI028V01 v ON v.Almacen = d.Almacen AND v.Caja = d.Caja AND v.Operacion = d.Operacion
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE d.Consecutivo > 0 AND NOT v.`Venta cancelada`
      AND REPLACE(p.`Fecha del pago`, '/', '-') = REPLACE(Fecha, '/', '-')
      AND p.`Hora del pago` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY d.Almacen, d.Caja, d.FormaDePago, d.Operacion, d.Consecutivo, d.Secuencia;
END //
DELIMITER ;
