-- Every department ordered by description (evdeRia.clsConsDepartamentos.ConsultaDepartamentosPorNombre, the
-- "Departamentos" table of clsMantProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DepartamentosPorNombre()
BEGIN
    SELECT d.Departamento, d.Descripcion, d.Observaciones, d.Usuario, d.`Fecha de actualizacion`
    FROM AVI007DEP d
    ORDER BY d.Descripcion;
END //
DELIMITER ;
