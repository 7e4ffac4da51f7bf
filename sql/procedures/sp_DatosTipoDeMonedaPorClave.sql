-- The currency with a SAT key (c_Moneda), with its exchange value for sales as ValorDeVenta (table TDM of the AVI5m
-- service's DSDatosProductoVenta, read by clsVentas for a product's price).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosTipoDeMonedaPorClave(IN Clave VARCHAR(3))
BEGIN
    SELECT m.`Tipo de moneda`, m.Descripcion, m.Clave, m.`Valor de cambio` AS ValorDeVenta
    FROM AVI011MON m
    WHERE m.Clave = TRIM(Clave);
END //
DELIMITER ;
