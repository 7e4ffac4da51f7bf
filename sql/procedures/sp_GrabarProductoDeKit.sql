-- Adds a product with its quantity to a kit in a store (evdeRia.clsMantProductos.GrabarProductoDeKit, quabeLio's product
-- screen). Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarProductoDeKit(IN Almacen INT, IN Producto VARCHAR(50), IN ProductoDeKit VARCHAR(50), IN CantidadDeProductos DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI010KIT (Almacen, Producto, `Producto de kit`, `Cantidad de productos`)
    VALUES (Almacen, TRIM(Producto), TRIM(ProductoDeKit), CantidadDeProductos)
    ON DUPLICATE KEY UPDATE `Cantidad de productos` = `Cantidad de productos` + VALUES(`Cantidad de productos`);
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
