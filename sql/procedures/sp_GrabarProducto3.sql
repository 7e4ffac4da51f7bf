-- Saves whether a product takes serial numbers, its suggested-price method and factors, supplier, and who changed it
-- and when (evdeRia.clsMantProductos.GrabarDatosProducto3, through quabeLio's frmGrabaEnSP). Status row: Resultado 'OK',
-- or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarProducto3(IN Producto VARCHAR(50), IN ManejaNumerosDeSerie BOOLEAN, IN ProductoSimilar1 VARCHAR(50),
    IN ProductoSimilar2 VARCHAR(50), IN ProductoSimilar3 VARCHAR(50), IN MetodoDeCalculoDePrecioSugerido BOOLEAN,
    IN FactorAIncrementarEnPrecioSugerido DOUBLE, IN FactorDeRedondeoEnPrecioSugerido DOUBLE, IN Proveedor INT,
    IN UsuarioAGrabar VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI010PRO p
    SET p.`Maneja numeros de serie` = ManejaNumerosDeSerie, p.`Producto similar 1` = ProductoSimilar1,
        p.`Producto similar 2` = ProductoSimilar2, p.`Producto similar 3` = ProductoSimilar3,
        p.`Metodo de calculo de precio sugerido` = MetodoDeCalculoDePrecioSugerido,
        p.`Factor a incrementar en precio sugerido` = FactorAIncrementarEnPrecioSugerido,
        p.`Factor de redondeo en precio sugerido` = FactorDeRedondeoEnPrecioSugerido, p.Proveedor = NULLIF(Proveedor, 0),
        p.Usuario = UsuarioAGrabar, p.`Fecha de actualizacion` = FechaDeActualizacion
    WHERE p.Producto = TRIM(Producto);
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
