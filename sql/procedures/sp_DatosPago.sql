-- One payment of a sale with its SAT Metodo de Pago: PPD for a credit sale, else PUE (evdeRia.clsFacturacion.DSDatosParaFacturar,
-- table DatosPago of clsFactura, which picks the Forma de pago from the amounts).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT p.Consecutivo, IF(v.`Venta a credito`, 'PPD', 'PUE') AS `Metodo de Pago`,
           p.`Total a pagar`, p.`Total pagado`, p.Importe, p.`Importe en vales`, p.`Importe en moneda extranjera`,
           p.`Importe en documentos`, p.`Importe en documentos internos`
    FROM AVI025PAG p
    JOIN AVI028V01 v ON v.Almacen = p.Almacen AND v.Caja = p.Caja AND v.Operacion = p.Operacion
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion AND p.Consecutivo = Consecutivo;
END //
DELIMITER ;
