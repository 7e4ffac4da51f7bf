-- Purchases report of all suppliers (aviRptDeCompras: DSCompras.DSComprasXF, table "Reporte"): a row per supplier bill
-- dated from FechaDesde to FechaHasta (yyyy-MM-dd), with the supplier's name.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RDCComprasXFecha(IN FechaDesde VARCHAR(10), IN FechaHasta VARCHAR(10))
BEGIN
    SELECT c.Proveedor, p.Nombre, c.Cuenta, c.Almacen, c.Fecha, c.`Orden de compra`, c.Nota, c.`Letra de factura`, c.Factura,
           c.`Fecha de factura`, c.`Sub total`, c.`Importe de descuento`, c.`Impuestos trasladados`, c.`Impuestos retenidos`,
           c.`Importe excento`, c.`Total a pagar`, c.Anticipo
    FROM AVI045CXP c
    LEFT JOIN AVI014PRV p ON p.Proveedor = c.Proveedor
    WHERE REPLACE(c.Fecha, '/', '-') BETWEEN REPLACE(FechaDesde, '/', '-') AND REPLACE(FechaHasta, '/', '-')
    ORDER BY c.Fecha, p.Nombre, c.Cuenta;
END //
DELIMITER ;
