-- The taxes of the lines of a quotation (table Impuestos of evdeRia.clsMantCotizaciones.DSDatosCotizacion; clsVentas
-- clsCargarCotizacion keeps the transferred ones of each line for its invoice).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosCotizacionImpuestos(IN Almacen INT, IN Operacion BIGINT)
BEGIN
    SELECT t.Secuencia, t.`Tipo de impuesto`, t.Impuesto, t.Tasa, t.ClaveImpuesto, t.Porcentaje, t.Base, t.Importe
    FROM AVI028CIT t
    WHERE t.Almacen = Almacen AND t.Operacion = Operacion
    ORDER BY t.Secuencia, t.`Tipo de impuesto`;
END //
DELIMITER ;
