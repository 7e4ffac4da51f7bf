-- Takes a cashier off a register (evdeRia.clsMantCajeros.DesasignarCajeroDeCaja, aviCajas.ucCajas). Status row:
-- Resultado 'OK', or 'NOK' with the reason in "Codigo de error" (not assigned); Llave is the user.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DesasignarCajeroDeCaja(IN Almacen INT, IN Caja INT, IN Grupo INT, IN Usuario INT)
BEGIN
    DELETE j FROM AVI003CJR j WHERE j.Almacen = Almacen AND j.Caja = Caja AND j.Grupo = Grupo AND j.Usuario = Usuario;
    IF ROW_COUNT() = 0 THEN
        SELECT 'NOK' AS Resultado, Usuario AS Llave, 'El cajero no esta asignado a la caja' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Usuario AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
