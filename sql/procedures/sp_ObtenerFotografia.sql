-- A product's photo and its extension (evdeRia.clsMantProductos.ObtenerFotografia: quabeLio's product screen, clsVentas's sales).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerFotografia(IN Producto VARCHAR(50))
BEGIN
    SELECT p.Fotografia, p.`Extension de la foto` FROM AVI010PRO p WHERE p.Producto = TRIM(Producto);
END //
DELIMITER ;
