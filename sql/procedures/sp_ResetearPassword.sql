-- Resets a user's password: it is left empty (NULL) (evdeRia.clsMantUsuarios.ResetearContraseña, aviAutGruposYUsuarios). Status row:
-- Resultado 'OK', or 'NOK' with the reason in "Codigo de error" (no such user in that group); Llave is the user.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ResetearPassword(IN Usuario INT, IN Grupo INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Usuario AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI004USU u WHERE u.Usuario = Usuario AND u.Grupo = Grupo) THEN
        SELECT 'NOK' AS Resultado, Usuario AS Llave, 'El usuario no existe en el grupo' AS `Codigo de error`;
    ELSE
        UPDATE AVI004USU u SET u.Password = NULL WHERE u.Usuario = Usuario AND u.Grupo = Grupo;
        SELECT 'OK' AS Resultado, Usuario AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
