-- Removes one line of a quotation with its taxes and brings the quotation's totals down (evdeRia.clsMantCotizaciones.
-- BorrarCotizacionDetalle; clsVentas.ucCotizador when a line is deleted or modified). Status row: Resultado 'OK', or
-- 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCotizacionDetalle(IN Almacen INT, IN Operacion BIGINT, IN Producto VARCHAR(50), IN Secuencia INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE FROM AVI028C02 WHERE AVI028C02.Almacen = Almacen AND AVI028C02.Operacion = Operacion AND AVI028C02.Secuencia = Secuencia
                            AND AVI028C02.Producto = TRIM(Producto);
    DELETE FROM AVI028CIT WHERE AVI028CIT.Almacen = Almacen AND AVI028CIT.Operacion = Operacion AND AVI028CIT.Secuencia = Secuencia;
    CALL sp_TotalizarCotizacion(Almacen, Operacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
