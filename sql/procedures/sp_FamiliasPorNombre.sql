-- Every family with its department, ordered by description (evdeRia.clsConsFamilias.ConsultaFamiliasPorNombre;
-- quabeLio's product screen offers those of the chosen department).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_FamiliasPorNombre()
BEGIN
    SELECT f.Familia, f.Departamento, f.Descripcion FROM AVI008FAM f ORDER BY f.Descripcion;
END //
DELIMITER ;
