-- Sets the seller of a sale and his commission (evdeRia.clsMantOpCaja.RegrabarVendedorDeVenta; clsVentas with each line).
-- Status row: Resultado 'OK', or 'NOK' when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarVendedorDeVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Vendedor INT, IN PorcentajeDeComision DOUBLE)
BEGIN
    UPDATE AVI028V01 v
    SET v.Vendedor = Vendedor, v.`Porcentaje de comision` = COALESCE(PorcentajeDeComision, 0)
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028V01 x WHERE x.Almacen = Almacen AND x.Caja = Caja AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
