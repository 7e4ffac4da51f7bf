-- Deletes a department (evdeRia.clsMantDepartamentos.BorrarDatosDepartamento). Status row: Resultado 'OK', or 'ERROR'
-- with the reason in "Codigo de error" (no such department, -2147217900 while families
-- still use it, or the server's message); Llave is the department.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarDepartamento(IN Departamento INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Departamento AS Llave, Mensaje AS `Codigo de error`;
    END;
    -- Families (AVI008FAM) still use it: the code the caller reads as "related to other tables".
    DECLARE EXIT HANDLER FOR 1451
        SELECT 'ERROR' AS Resultado, Departamento AS Llave, '-2147217900' AS `Codigo de error`;
    DELETE d FROM AVI007DEP d WHERE d.Departamento = Departamento;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Departamento AS Llave, 'El departamento no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Departamento AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
