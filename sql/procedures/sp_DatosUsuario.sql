-- One user by number (evdeRia.clsMantUsuarios.DatosUsuario; aviAutGruposYUsuarios fills frmUsuarios from it); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosUsuario(IN Usuario INT)
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Ubicacion
    FROM AVI004USU u
    WHERE u.Usuario = Usuario;
END //
DELIMITER ;
