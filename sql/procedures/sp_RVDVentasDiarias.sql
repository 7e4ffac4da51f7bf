-- Daily sales report (aviRptVentasDiarias: DSVentasDiarias.DSVentas, table "Reporte"): a row per sale of the store
-- from FechaDesde to FechaHasta (yyyy/MM/dd), of one register and one customer or of all (0), invoiced (Facturadas 1:
-- a Numero de Factura), not invoiced (0) or both (2). Total as the sale shows it (garneLix.ucVenta): amount plus taxes and
-- exempt contribution.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RVDVentasDiarias(IN Almacen INT, IN Caja INT, IN FechaDesde VARCHAR(10), IN FechaHasta VARCHAR(10),
                                                IN Cliente INT, IN Facturadas INT)
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.`Fecha de venta`, v.`Hora de venta`, v.Cliente, c.Nombre,
           v.`Venta a credito`, v.`Numero de Factura`,
           v.`Global de importe de venta` AS Importe, v.`Global importe de descuento` AS Descuento,
           v.`Total de impuestos retenidos` AS `Impuestos retenidos`, v.`Total de impuestos trasladados` AS `Impuestos trasladados`,
           v.`Global de aportacion excenta` AS `Aportacion excenta`,
           v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
               + v.`Global de aportacion excenta` AS Total
    FROM AVI028V01 v
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE v.Almacen = Almacen
      AND (Caja = 0 OR v.Caja = Caja)
      AND (Cliente = 0 OR v.Cliente = Cliente)
      AND REPLACE(v.`Fecha de venta`, '/', '-') BETWEEN REPLACE(FechaDesde, '/', '-') AND REPLACE(FechaHasta, '/', '-')
      AND (Facturadas = 2 OR (v.`Numero de Factura` > 0) = (Facturadas = 1))
    ORDER BY v.`Fecha de venta`, v.`Hora de venta`, v.Caja, v.Operacion;
END //
DELIMITER ;
