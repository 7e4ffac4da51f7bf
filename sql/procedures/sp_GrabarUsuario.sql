-- Adds a user to a group; the database gives the number (evdeRia.clsMantUsuarios.GrabarUsuario, aviAutGruposYUsuarios.frmUsuarios).
-- Status row: Resultado 'OK' and the new number in Llave, or 'NOK' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarUsuario(IN Grupo INT, IN Perfil VARCHAR(15), IN Nombre VARCHAR(100), IN Ubicacion VARCHAR(100))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI004USU (Grupo, Perfil, Nombre, Ubicacion) VALUES (Grupo, TRIM(Perfil), TRIM(Nombre), TRIM(Ubicacion));
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
