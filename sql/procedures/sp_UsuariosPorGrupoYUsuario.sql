-- One user with the name of its group (evdeRia.clsMantCajeros.UsuariosPorGrupoYUsuario: aviCajas.ucCajas shows the group,
-- its name and the user's location); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UsuariosPorGrupoYUsuario(IN Grupo INT, IN Usuario INT)
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Ubicacion, g.Descripcion AS `Nombre del grupo`
    FROM AVI004USU u
    LEFT JOIN AVI004GRU g ON g.Grupo = u.Grupo
    WHERE u.Grupo = Grupo AND u.Usuario = Usuario;
END //
DELIMITER ;
