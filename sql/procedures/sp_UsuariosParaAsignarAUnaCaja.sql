-- The users not assigned to a register, by name (evdeRia.clsMantCajeros.UsuariosParaAsignarAUnaCaja, aviCajas.ucCajas).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UsuariosParaAsignarAUnaCaja(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Ubicacion
    FROM AVI004USU u
    WHERE NOT EXISTS (SELECT 1 FROM AVI003CJR j
                      WHERE j.Almacen = Almacen AND j.Caja = Caja AND j.Grupo = u.Grupo AND j.Usuario = u.Usuario)
    ORDER BY u.Perfil;
END //
DELIMITER ;
