-- Sets the seller of a quotation and his commission (evdeRia.clsMantCotizaciones.RegrabarVendedorDeCotizacion; clsVentas
-- with each line). Status row: Resultado 'OK', or 'NOK' when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarVendedorDeCotizacion(IN Almacen INT, IN Operacion BIGINT, IN Vendedor INT, IN PorcentajeDeComision DOUBLE)
BEGIN
    UPDATE AVI028C01 c SET c.Vendedor = Vendedor, c.`Porcentaje de comision` = COALESCE(PorcentajeDeComision, 0)
    WHERE c.Almacen = Almacen AND c.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028C01 x WHERE x.Almacen = Almacen AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
