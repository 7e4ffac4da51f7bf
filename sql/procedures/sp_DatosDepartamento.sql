-- One department by its number (evdeRia.clsMantDepartamentos.ConsultaDatosDepartamento); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDepartamento(IN Departamento INT)
BEGIN
    SELECT d.Departamento, d.Descripcion, d.Observaciones, d.Usuario, d.`Fecha de actualizacion`
    FROM AVI007DEP d
    WHERE d.Departamento = Departamento;
END //
DELIMITER ;
