-- Changes a user's group, name shown (Perfil), full name and location (evdeRia.clsMantUsuarios.RegrabarUsuario, aviAutGruposYUsuarios
-- frmUsuarios). Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error"; Llave is the user.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarUsuario(IN Usuario INT, IN Grupo INT, IN Perfil VARCHAR(15), IN Nombre VARCHAR(100), IN Ubicacion VARCHAR(100))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Usuario AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI004USU u WHERE u.Usuario = Usuario) THEN
        SELECT 'NOK' AS Resultado, Usuario AS Llave, 'El usuario no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI004USU u
        SET u.Grupo = Grupo, u.Perfil = TRIM(Perfil), u.Nombre = TRIM(Nombre), u.Ubicacion = TRIM(Ubicacion)
        WHERE u.Usuario = Usuario;
        SELECT 'OK' AS Resultado, Usuario AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
