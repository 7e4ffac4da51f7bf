-- One product with its stock in the given store (no stock columns filled without a store): the "Productos" table of
-- the AVI5m service (stubs/AVI5m, read by quabeLio's product screen and aviConsPrecios) and evdeRia.clsMantProductos.ConsultaDatosProducto.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosProducto(IN Producto VARCHAR(50), IN Almacen INT)
BEGIN
    SELECT p.*, e.Anaquel, e.`Stock minimo`, e.`Stock maximo`, e.Existencia
    FROM AVI010PRO p
    LEFT JOIN AVI010EXI e ON e.Producto = p.Producto AND e.Almacen = Almacen
    WHERE p.Producto = TRIM(Producto);
END //
DELIMITER ;
