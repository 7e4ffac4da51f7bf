-- Writes one tax of a line of a sale (evdeRia.clsMantOpCaja.GrabarDetalleDeImpuestosPorProducto, through clsVentas
-- clsRegistrarProductoSP.ProcesarVenta): the tax of the catalogue (AVI015IMP) with that kind (R/T), SAT key and rate, the
-- amount it is taken on and the tax amount.
-- Status row: Resultado 'OK', or 'NOK' with "Codigo de error" (also when no tax of the catalogue fits).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDetalleImpuestosPorProducto(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Secuencia INT,
    IN Base DOUBLE, IN TipoDeImpuesto CHAR(1), IN Impuesto VARCHAR(50), IN Tasa DOUBLE, IN Importe DOUBLE, IN ClaveImpuesto VARCHAR(3),
    IN Porcentaje INT)
BEGIN
    DECLARE vLlave INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    SELECT i.Llave INTO vLlave FROM AVI015IMP i
    WHERE i.`Tipo de impuesto` = TipoDeImpuesto AND i.ClaveImpuesto = TRIM(ClaveImpuesto) AND ROUND(i.Porcentaje, 4) = ROUND(Tasa, 4)
    ORDER BY i.Llave LIMIT 1;
    IF vLlave IS NULL THEN
        SELECT 'NOK' AS Resultado, CONCAT('No existe el impuesto ', TRIM(ClaveImpuesto), ' ', Tasa) AS `Codigo de error`;
    ELSE
        INSERT INTO AVI028IRT (Almacen, Caja, Operacion, Secuencia, Llave, Base, Importe)
        VALUES (Almacen, Caja, Operacion, Secuencia, vLlave, COALESCE(Base, 0), COALESCE(Importe, 0));
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
