-- Writes one tax of a line of a quotation (evdeRia.clsMantCotizaciones.GrabarDetalleDeImpuestosPorProducto, through
-- clsVentas.clsRegistrarProductoSP.ProcesarCotizacion). Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCotizacionDetalleImpuestosPorProducto(IN Almacen INT, IN Operacion BIGINT, IN Secuencia INT,
    IN Base DOUBLE, IN TipoDeImpuesto CHAR(1), IN Impuesto VARCHAR(50), IN Tasa DOUBLE, IN Importe DOUBLE, IN ClaveImpuesto VARCHAR(3),
    IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI028CIT (Almacen, Operacion, Secuencia, `Tipo de impuesto`, Impuesto, Tasa, ClaveImpuesto, Porcentaje, Base, Importe)
    VALUES (Almacen, Operacion, Secuencia, TipoDeImpuesto, TRIM(COALESCE(Impuesto, '')), COALESCE(Tasa, 0), TRIM(COALESCE(ClaveImpuesto, '')),
            COALESCE(Porcentaje, 0), COALESCE(Base, 0), COALESCE(Importe, 0));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
