-- Saves a product's similar products, subproduct, SAT currency, notes and cancelled flag (evdeRia.clsMantProductos.
-- GrabarDatosProducto2, through quabeLio's frmGrabaEnSP). Status row: Resultado 'OK', or 'ERROR' with the reason in
-- "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarProducto2(IN Producto VARCHAR(50), IN SubProducto VARCHAR(50), IN ProductoSimilar1 VARCHAR(50),
    IN ProductoSimilar2 VARCHAR(50), IN ProductoSimilar3 VARCHAR(50), IN TipoDeMoneda VARCHAR(3), IN Observaciones VARCHAR(100),
    IN ProductoCancelado BOOLEAN)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI010PRO p
    SET p.SubProducto = NULLIF(SubProducto, ''), p.`Producto similar 1` = NULLIF(ProductoSimilar1, ''),
        p.`Producto similar 2` = NULLIF(ProductoSimilar2, ''), p.`Producto similar 3` = NULLIF(ProductoSimilar3, ''),
        p.Moneda = TipoDeMoneda, p.Observaciones = Observaciones, p.`Producto cancelado` = ProductoCancelado
    WHERE p.Producto = TRIM(Producto);
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
