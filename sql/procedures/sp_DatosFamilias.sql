-- One family of a department (evdeRia.clsMantFamilias.ConsultaDatosFamilia); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosFamilias(IN Departamento INT, IN Familia INT)
BEGIN
    SELECT f.Departamento, f.Familia, f.Descripcion, f.Observaciones, f.Usuario, f.`Fecha de actualizacion`
    FROM AVI008FAM f
    WHERE f.Departamento = Departamento AND f.Familia = Familia;
END //
DELIMITER ;
