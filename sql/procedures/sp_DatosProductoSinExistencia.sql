-- One product without its stock (evdeRia.clsMantProductos.DatosProductoSinExistencia): quabeLio's product screen reads
-- the name of a related product from it and asks whether a code is already taken.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosProductoSinExistencia(IN Producto VARCHAR(50))
BEGIN
    SELECT p.* FROM AVI010PRO p WHERE p.Producto = TRIM(Producto);
END //
DELIMITER ;
