-- Every supplier ordered by name (evdeRia.clsConsProveedores / clsMantProveedores.ConsultaProveedoresPorNombre, the
-- "Proveedores" table of clsMantProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ProveedoresPorNombre()
BEGIN
    SELECT p.Proveedor, p.Nombre FROM AVI014PRV p ORDER BY p.Nombre;
END //
DELIMITER ;
