-- The cashiers assigned to a register, by name (evdeRia.clsMantCajeros.UsuariosAsignadosAUnaCaja: aviCajas.ucCajas lists
-- Perfil and keeps Grupo and Usuario; aviRptCorteDeCaja lists Perfil and keeps Usuario).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UsuariosAsignadosAUnaCaja(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT u.Usuario, u.Grupo, u.Perfil, u.Nombre, u.Ubicacion
    FROM AVI003CJR j
    JOIN AVI004USU u ON u.Grupo = j.Grupo AND u.Usuario = j.Usuario
    WHERE j.Almacen = Almacen AND j.Caja = Caja
    ORDER BY u.Perfil;
END //
DELIMITER ;
