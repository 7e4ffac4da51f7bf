-- Marks a sale as invoiced with the folio, series, today's date and CFDI version of its invoice (evdeRia.clsMantOpCaja.RegrabarVentaFacturada,
-- clsFactura). Status row: Resultado 'OK', or 'NOK' when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarVentaFacturada(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN NumeroDeFactura INT,
    IN LetraDeFactura VARCHAR(10), IN Version VARCHAR(3))
BEGIN
    UPDATE AVI028V01 v
    SET v.`Numero de Factura` = NumeroDeFactura, v.`Letra de factura` = LetraDeFactura,
        v.`Fecha de factura` = DATE_FORMAT(CURDATE(), '%Y/%m/%d'), v.`Version de factura` = Version
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT IF(ROW_COUNT() > 0, 'OK', 'NOK') AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
