-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "DDP"; also evdeRia.clsCorteDeCaja.CorteDeCajaDetalleDePagos):
-- a row per sale of the register on the day (AVI028V01, Fecha 'yyyy-MM-dd') between HoraDesde and HoraHasta, cancelled ones
-- left out, with how its payment at the register (AVI025PAG, Consecutivo 0) was made: cash handed and change given (the cash
-- kept is their difference), documents, vouchers, foreign currency, credit notes (internal documents), and what was left on
-- credit. evdeRia's reader also sends TpoDeRegistro; nothing in the tree says what it selects, so it is taken and not used.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCDetalleDePagos(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                                 IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8), IN TpoDeRegistro INT)
BEGIN
    SELECT s.Operacion, s.Hora, s.Letra, s.Factura, s.Cliente, s.Nombre, s.TotalImporteDeVenta,
           s.TotalPagoEnEfectivo, s.TotalCambio, s.TotalPagoEnEfectivo - s.TotalCambio AS TotalEfectivo,
           s.TotalDocumentos, s.TotalVales, s.TotalMonedaExtranjera, s.TotalNotasDeCredito,
           CASE WHEN s.`Venta a credito` THEN s.TotalImporteDeVenta - (s.TotalPagado - s.TotalCambio) ELSE 0 END AS TotalCredito
    FROM (SELECT v.Operacion, v.`Hora de venta` AS Hora, v.`Letra de factura` AS Letra, v.`Numero de Factura` AS Factura,
                 v.Cliente, c.Nombre, v.`Venta a credito`,
                 v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                     + v.`Global de aportacion excenta` AS TotalImporteDeVenta,
                 COALESCE(p.Importe, 0) AS TotalPagoEnEfectivo, COALESCE(p.`Cambio entregado`, 0) AS TotalCambio,
                 COALESCE(p.`Importe en documentos`, 0) AS TotalDocumentos, COALESCE(p.`Importe en vales`, 0) AS TotalVales,
                 COALESCE(p.`Importe en moneda extranjera`, 0) AS TotalMonedaExtranjera,
                 COALESCE(p.`Importe en documentos internos`, 0) AS TotalNotasDeCredito, COALESCE(p.`Total pagado`, 0) AS TotalPagado
          FROM AVI028V01 v
          LEFT JOIN AVI025PAG p ON p.Almacen = v.Almacen AND p.Caja = v.Caja AND p.Operacion = v.Operacion AND p.Consecutivo = 0
          LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
          WHERE v.Almacen = Almacen AND v.Caja = Caja AND NOT v.`Venta cancelada`
            AND REPLACE(v.`Fecha de venta`, '/', '-') = REPLACE(Fecha, '/', '-')
            AND v.`Hora de venta` BETWEEN COALESCE(HoraDesde, '00:00:00') AND COALESCE(HoraHasta, '23:59:59')) s
    ORDER BY s.Hora, s.Operacion;
END //
DELIMITER ;
