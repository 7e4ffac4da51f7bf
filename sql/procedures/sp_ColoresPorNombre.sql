-- Every colour ordered by description (evdeRia.clsConsColores, the "Colores" table of clsMantProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ColoresPorNombre()
BEGIN
    SELECT c.Color, c.Descripcion, c.`Color Abreviado` FROM AVI039COL c ORDER BY c.Descripcion;
END //
DELIMITER ;
