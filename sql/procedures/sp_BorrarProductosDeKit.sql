-- Removes every product of a kit in a store before the kit is saved again (evdeRia.clsMantProductos.BorrarProductosDeKit,
-- quabeLio's product screen). Status row: Resultado 'OK'.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarProductosDeKit(IN Almacen INT, IN Producto VARCHAR(50))
BEGIN
    DELETE FROM AVI010KIT WHERE AVI010KIT.Almacen = Almacen AND AVI010KIT.Producto = TRIM(Producto);
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
