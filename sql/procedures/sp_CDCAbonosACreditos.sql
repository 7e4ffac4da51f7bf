-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "AAC"; also evdeRia.clsCorteDeCaja.CorteDeCajaAbonosACreditos):
-- a row per payment on a credit sale of the register (AVI025PAG, Consecutivo above 0) taken on the day ("Fecha del pago",
-- 'yyyy-MM-dd') between HoraDesde and HoraHasta, with how it was paid; payments of cancelled sales are left out.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCAbonosACreditos(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                  IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT p.Operacion, p.Consecutivo, p.`Hora del pago` AS Hora, v.`Letra de factura` AS Letra, v.`Numero de Factura` AS Factura,
           v.Cliente, c.Nombre, p.`Total a pagar` AS TotalAPagar,
           p.Importe AS TotalPagoEnEfectivo, p.`Cambio entregado` AS TotalCambio, p.Importe - p.`Cambio entregado` AS TotalEfectivo,
           p.`Importe en documentos` AS TotalDocumentos, p.`Importe en vales` AS TotalVales,
           p.`Importe en moneda extranjera` AS TotalMonedaExtranjera, p.`Importe en documentos internos` AS TotalNotasDeCredito,
           p.`Total pagado` - p.`Cambio entregado` AS TotalAbonado
    FROM AVI025PAG p
    JOIN AVI028V01 v ON v.Almacen = p.Almacen AND v.Caja = p.Caja AND v.Operacion = p.Operacion
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Consecutivo > 0 AND NOT v.`Venta cancelada`
      AND REPLACE(p.`Fecha del pago`, '/', '-') = REPLACE(Fecha, '/', '-')
      AND p.`Hora del pago` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')
    ORDER BY p.`Hora del pago`, p.Operacion, p.Consecutivo;
END //
DELIMITER ;
