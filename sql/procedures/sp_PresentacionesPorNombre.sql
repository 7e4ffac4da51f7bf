-- Every presentation ordered by description (the "Presentaciones" table of evdeRia.clsMantProductos'
-- DSDatosGeneralesYCombosDeProductos, clsConsPresentacion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_PresentacionesPorNombre()
BEGIN
    SELECT p.Presentacion, p.Descripcion FROM AVI009PRE p ORDER BY p.Descripcion;
END //
DELIMITER ;
