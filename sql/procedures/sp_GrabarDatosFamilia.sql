-- Adds a family to a department; the database gives the number. Status row: Resultado 'OK' and the new number
-- in Llave, or 'ERROR' with the message in "Codigo de error" (evdeRia.clsMantFamilias.GrabarDatosFamilia).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosFamilia(IN Departamento INT, IN Descripcion VARCHAR(60), IN Observaciones VARCHAR(100),
                                                  IN Actualizo VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI008FAM (Departamento, Descripcion, Observaciones, Usuario, `Fecha de actualizacion`)
    VALUES (Departamento, Descripcion, Observaciones, Actualizo, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
