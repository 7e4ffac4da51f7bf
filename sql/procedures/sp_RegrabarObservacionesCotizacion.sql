-- Sets the remarks of a quotation (evdeRia.clsMantCotizaciones.RegrabarObservacionesCotizacion; clsVentas.ucCotizador
-- when it is registered). Status row: Resultado 'OK', or 'NOK' when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarObservacionesCotizacion(IN Almacen INT, IN Operacion BIGINT, IN Observaciones VARCHAR(254))
BEGIN
    UPDATE AVI028C01 c SET c.Observaciones = NULLIF(TRIM(Observaciones), '')
    WHERE c.Almacen = Almacen AND c.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028C01 x WHERE x.Almacen = Almacen AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
