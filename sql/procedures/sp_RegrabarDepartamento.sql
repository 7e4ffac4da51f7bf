-- Changes a department's description, observaciones, user and date (evdeRia.clsMantDepartamentos.RegrabarDatosDepartamento).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the department.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDepartamento(IN Departamento INT, IN Descripcion VARCHAR(60), IN Observaciones VARCHAR(100), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Departamento AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI007DEP d WHERE d.Departamento = Departamento) THEN
        SELECT 'ERROR' AS Resultado, Departamento AS Llave, 'El departamento no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI007DEP d
        SET d.Descripcion = Descripcion, d.Observaciones = Observaciones, d.Usuario = Usuario,
            d.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE d.Departamento = Departamento;
        SELECT 'OK' AS Resultado, Departamento AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
