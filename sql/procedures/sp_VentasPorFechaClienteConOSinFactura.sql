-- Invoiced sales to reprint (aviReimprimirFactura.ucReimprimirFactura, evdeRia.clsMantOpCaja.DatosVentasDiariasXFechaClienteFacturadas):
-- the sales of the store from FechaDesde to FechaHasta (yyyy/MM/dd), of one register and one customer or of all (0), invoiced
-- (Facturadas 1: a Numero de Factura), not invoiced (0) or both (2), as sp_RVDVentasDiarias; with the CFDI version, series and folio
-- of the invoice, its payment method and UUID (Comprobante40 or Comprobante33, or the UUID of Comprobante32; without one, PPD
-- for a credit sale, else PUE), the credit the sale raised (0 for none), and its IVA and IEPS (AVI028IRT).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_VentasPorFechaClienteConOSinFactura(IN Almacen INT, IN Caja INT, IN FechaDesde VARCHAR(10),
                                                                   IN FechaHasta VARCHAR(10), IN Cliente INT, IN Facturadas INT)
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.`Version de factura` AS Version, v.`Letra de factura`, v.`Numero de Factura` AS `Numero de factura`,
           COALESCE(NULLIF(f.metodoDePago, ''), NULLIF(t.metodoDePago, ''), IF(v.`Venta a credito`, 'PPD', 'PUE')) AS MetodoDePago,
           COALESCE((SELECT MIN(x.Credito) FROM AVI043CXC x WHERE x.Almacen = v.Almacen AND x.Caja = v.Caja AND x.Operacion = v.Operacion), 0) AS Credito,
           v.Cliente, c.Nombre, v.`Fecha de venta`, v.`Hora de venta`,
           v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
               + v.`Global de aportacion excenta` AS Total,
           COALESCE(f.Complemento_UUID, t.Complemento_UUID, d.Complemento_UUID) AS Complemento_UUID,
           (SELECT SUM(i.Importe) FROM AVI028IRT i JOIN AVI015IMP m ON m.Llave = i.Llave
             WHERE i.Almacen = v.Almacen AND i.Caja = v.Caja AND i.Operacion = v.Operacion AND m.Impuesto = 'IVA') AS ImporteIVA,
           (SELECT SUM(i.Importe) FROM AVI028IRT i JOIN AVI015IMP m ON m.Llave = i.Llave
             WHERE i.Almacen = v.Almacen AND i.Caja = v.Caja AND i.Operacion = v.Operacion AND m.Impuesto = 'IEPS') AS ImporteIEPS
    FROM AVI028V01 v
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    LEFT JOIN Comprobante40 f ON f.Almacen = v.Almacen AND f.Caja = v.Caja AND f.Operacion = v.Operacion AND f.Consecutivo = 0
    LEFT JOIN Comprobante33 t ON t.Almacen = v.Almacen AND t.Caja = v.Caja AND t.Operacion = v.Operacion AND t.Consecutivo = 0
    LEFT JOIN Comprobante32 d ON d.Almacen = v.Almacen AND d.Caja = v.Caja AND d.Operacion = v.Operacion AND d.Consecutivo = 0
    WHERE v.Almacen = Almacen
      AND (Caja = 0 OR v.Caja = Caja)
      AND (Cliente = 0 OR v.Cliente = Cliente)
      AND REPLACE(v.`Fecha de venta`, '/', '-') BETWEEN REPLACE(FechaDesde, '/', '-') AND REPLACE(FechaHasta, '/', '-')
      AND (Facturadas = 2 OR (v.`Numero de Factura` > 0) = (Facturadas = 1))
    ORDER BY v.`Fecha de venta`, v.`Hora de venta`, v.Caja, v.Operacion;
END //
DELIMITER ;
