-- A customer's credits (evdeRia.clsMantCXC.ConsultaCuentasPorCobrar; brariLia.ucCuentasPorCobrar): TipoDeRegistro '-' those
-- with a balance to collect, '=' those paid off, '+' those paid beyond their total. Total cobrado is what the instalments
-- (AVI044COB) paid; the invoice (series, folio, version, currency, RFCs, UUID, total and its cancellation) is the sale's CFDI 4.0.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCuentasPorCobrar(IN Cliente INT, IN TipoDeRegistro CHAR(1))
BEGIN
    SELECT x.Credito, x.CreditoCliente, x.Cliente, c.Nombre AS NombreCliente, x.`Orden de compra`, x.Almacen, x.Caja, x.Operacion,
           v.`Letra de factura`, NULLIF(v.`Numero de Factura`, 0) AS `Numero de factura`, x.`Cantidad de abonos`,
           x.`Periodo de tiempo`, p.Descripcion, x.`A partir de`, x.`Total a cobrar`, x.Cobrado AS `Total cobrado`,
           x.`Total a cobrar` - x.Cobrado AS Saldo, v.`Version de factura` AS VersionDeFactura, COALESCE(f.Moneda, 'MXN') AS Moneda,
           COALESCE(f.Cancelada, 0) AS Cancelada, f.ClaveDeCancelacion, f.MotivoDeCancelacion, f.TipoDeCancelacion,
           f.Emisor_rfc AS EmisorRFC, f.Receptor_rfc AS ReceptorRFC, f.Complemento_UUID AS UUID, f.total AS Total
    FROM (SELECT cxc.*, (SELECT COALESCE(SUM(a.`Importe de abono`), 0) FROM AVI044COB a WHERE a.Credito = cxc.Credito) AS Cobrado
          FROM AVI043CXC cxc WHERE cxc.Cliente = Cliente) x
    JOIN AVI023CLI c ON c.Cliente = x.Cliente
    LEFT JOIN AVI014PDT p ON p.Periodo = x.`Periodo de tiempo`
    LEFT JOIN AVI028V01 v ON v.Almacen = x.Almacen AND v.Caja = x.Caja AND v.Operacion = x.Operacion
    LEFT JOIN Comprobante40 f ON f.Almacen = x.Almacen AND f.Caja = x.Caja AND f.Operacion = x.Operacion
          AND f.Consecutivo = (SELECT MIN(f2.Consecutivo) FROM Comprobante40 f2
                               WHERE f2.Almacen = x.Almacen AND f2.Caja = x.Caja AND f2.Operacion = x.Operacion)
    WHERE SIGN(x.`Total a cobrar` - x.Cobrado) = CASE TipoDeRegistro WHEN '-' THEN 1 WHEN '=' THEN 0 ELSE -1 END
    ORDER BY x.Credito;
END //
DELIMITER ;
