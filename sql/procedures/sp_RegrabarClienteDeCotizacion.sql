-- Sets the customer and sub-customer of a quotation (evdeRia.clsMantCotizaciones.RegrabarClienteDeCotizacion; clsVentas
-- ucCotizador with each line and when it is registered). Status row: Resultado 'OK', or 'NOK' when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarClienteDeCotizacion(IN Almacen INT, IN Operacion BIGINT, IN Cliente INT, IN SubCliente INT)
BEGIN
    UPDATE AVI028C01 c SET c.Cliente = Cliente, c.`Sub Cliente` = COALESCE(SubCliente, 0)
    WHERE c.Almacen = Almacen AND c.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028C01 x WHERE x.Almacen = Almacen AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
