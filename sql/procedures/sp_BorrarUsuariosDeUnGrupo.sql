-- Deletes every user of a group, second step of deleting it in aviAutGruposYUsuarios (evdeRia.clsMantUsuarios.BorrarUsuariosDeUnGrupo).
-- Status row: Resultado 'OK' (also when it had none), or 'NOK' with the reason in "Codigo de error"; Llave is the group.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarUsuariosDeUnGrupo(IN Grupo INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Grupo AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE u FROM AVI004USU u WHERE u.Grupo = Grupo;
    SELECT 'OK' AS Resultado, Grupo AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
