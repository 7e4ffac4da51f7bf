-- Sets the customer and sub-customer of a sale and whether it is on credit, with its down payment and number of payments
-- (evdeRia.clsMantOpCaja.RegrabarClienteDeVenta; clsVentas with each line and when the sale is paid). Status row:
-- Resultado 'OK', or 'NOK' when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarClienteDeVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Cliente INT, IN SubCliente INT,
    IN VentaACredito BOOLEAN, IN ImporteDeAnticipo DOUBLE, IN NumeroDePagos INT)
BEGIN
    UPDATE AVI028V01 v
    SET v.Cliente = Cliente, v.`Sub Cliente` = COALESCE(SubCliente, 0), v.`Venta a credito` = COALESCE(VentaACredito, 0),
        v.`Importe de anticipo` = COALESCE(ImporteDeAnticipo, 0), v.`Numero de pagos` = COALESCE(NumeroDePagos, 0)
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028V01 x WHERE x.Almacen = Almacen AND x.Caja = Caja AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
