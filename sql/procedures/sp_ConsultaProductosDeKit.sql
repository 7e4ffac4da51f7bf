-- The products that make up a kit in a store (evdeRia.clsMantProductos.ConsultaProductosDeKit; "Kit" table of the
-- AVI5m service for quabeLio's product screen).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaProductosDeKit(IN Almacen INT, IN Producto VARCHAR(50))
BEGIN
    SELECT k.`Producto de kit`, k.`Cantidad de productos`
    FROM AVI010KIT k
    WHERE k.Almacen = Almacen AND k.Producto = TRIM(Producto)
    ORDER BY k.`Producto de kit`;
END //
DELIMITER ;
