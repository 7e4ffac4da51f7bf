-- One product as the web site shows it through a price list: code, description and price (its sale price in that
-- list, AVI010PLP, or its unit price when the list holds none, as in the base list 0). Table "Producto" of
-- evdeRia.clsMantProductos.DSDatosProductoWeb (aviPaginaWeb: the special products of ucPaginaWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spLeerProductoPorLista(IN Producto VARCHAR(50), IN Lista INT)
BEGIN
    SELECT p.Producto, p.Descripcion, COALESCE(l.`Precio de venta`, p.`Precio unitario`) AS Precio
    FROM AVI010PRO p
    LEFT JOIN AVI010PLP l ON l.Producto = p.Producto AND l.Lista = Lista
    WHERE p.Producto = Producto;
END //
DELIMITER ;
