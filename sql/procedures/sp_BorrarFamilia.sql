-- Deletes a family of a department (evdeRia.clsMantFamilias.BorrarFamilias). Status row: Resultado 'OK', or 'ERROR'
-- with the reason in "Codigo de error" (no such family, or rows of other tables still use it); Llave is the family.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarFamilia(IN Departamento INT, IN Familia INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Familia AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE f FROM AVI008FAM f WHERE f.Departamento = Departamento AND f.Familia = Familia;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Familia AS Llave, 'La familia no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Familia AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
