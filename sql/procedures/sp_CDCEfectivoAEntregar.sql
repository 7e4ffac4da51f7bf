-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "EAE"): one row with what the cashier hands in for the day between
-- HoraDesde and HoraHasta, counted as sp_CDCFondoDeCaja, sp_CDCDetalleDePagos (sales), sp_CDCAbonosACreditos (payments on
-- credits) and sp_CDCValesDeCaja count it: the float and its top-ups, the cash kept from sales and from payments (cash handed
-- less change), the vouchers paid out, and the other forms of payment taken. Cash to deliver = float + cash of sales + cash of
-- payments - vouchers paid out.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCEfectivoAEntregar(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                    IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    DECLARE Desde VARCHAR(8) DEFAULT COALESCE(HoraDesde, '00:00:00');
    DECLARE Hasta VARCHAR(8) DEFAULT COALESCE(HoraHasta, '23:59:59');
    SELECT t.Fondo, t.EfectivoDeVentas, t.EfectivoDeAbonos, t.ValesDeCaja, t.Documentos, t.Vales, t.MonedaExtranjera,
           t.NotasDeCredito, t.Fondo + t.EfectivoDeVentas + t.EfectivoDeAbonos - t.ValesDeCaja AS EfectivoAEntregar
    FROM (SELECT
            COALESCE((SELECT e.`Efectivo al iniciar el dia` + e.`Importe de incremento 1` + e.`Importe de incremento 2`
                             + e.`Importe de incremento 3` + e.`Importe de incremento 4` + e.`Importe de incremento 5`
                             + e.`Importe de incremento 6`
                      FROM AVI003EDC e
                      WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = REPLACE(Fecha, '/', '-')), 0) AS Fondo,
            COALESCE(SUM(CASE WHEN m.Consecutivo = 0 THEN m.Importe - m.`Cambio entregado` END), 0) AS EfectivoDeVentas,
            COALESCE(SUM(CASE WHEN m.Consecutivo > 0 THEN m.Importe - m.`Cambio entregado` END), 0) AS EfectivoDeAbonos,
            COALESCE((SELECT SUM(d.Valor) FROM AVI003VDC d
                      WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Activo AND REPLACE(d.Fecha, '/', '-') = REPLACE(Fecha, '/', '-')
                        AND d.Hora BETWEEN Desde AND Hasta), 0) AS ValesDeCaja,
            COALESCE(SUM(m.`Importe en documentos`), 0) AS Documentos,
            COALESCE(SUM(m.`Importe en vales`), 0) AS Vales,
            COALESCE(SUM(m.`Importe en moneda extranjera`), 0) AS MonedaExtranjera,
            COALESCE(SUM(m.`Importe en documentos internos`), 0) AS NotasDeCredito
          FROM (SELECT p.* FROM AVI025PAG p
                JOIN AVI028V01 v ON v.Almacen = p.Almacen AND v.Caja = p.Caja AND v.Operacion = p.Operacion
                WHERE p.Almacen = Almacen AND p.Caja = Caja AND NOT v.`Venta cancelada`
                  AND ((p.Consecutivo = 0 AND REPLACE(v.`Fecha de venta`, '/', '-') = REPLACE(Fecha, '/', '-')
                        AND v.`Hora de venta` BETWEEN Desde AND Hasta)
                    OR (p.Consecutivo > 0 AND REPLACE(p.`Fecha del pago`, '/', '-') = REPLACE(Fecha, '/', '-')
                        AND p.`Hora del pago` BETWEEN Desde AND Hasta))) m) t;
END //
DELIMITER ;
