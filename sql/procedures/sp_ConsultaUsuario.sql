-- One user by its profile name, the name it enters with (evdeRia.clsConsUsuarios.ConsultaUsuario; Principal's access window
-- compares the password and takes the group); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaUsuario(IN Usuario VARCHAR(20))
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Password
    FROM AVI004USU u
    WHERE u.Perfil = TRIM(Usuario);
END //
DELIMITER ;
