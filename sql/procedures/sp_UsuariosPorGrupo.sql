-- The users of one group ordered by number (evdeRia.clsConsUsuarios.UsuariosPorGrupo; aviAutGruposYUsuarios lists Perfil, keeps Usuario).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UsuariosPorGrupo(IN Grupo INT)
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Ubicacion
    FROM AVI004USU u
    WHERE u.Grupo = Grupo
    ORDER BY u.Usuario;
END //
DELIMITER ;
