-- Assigns a user as cashier of a register (evdeRia.clsMantCajeros.AsignarCajeroACaja, aviCajas.ucCajas); assigning one
-- already assigned changes nothing. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AsignarCajeroACaja(IN Almacen INT, IN Caja INT, IN Grupo INT, IN Usuario INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Usuario AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT IGNORE INTO AVI003CJR (Almacen, Caja, Grupo, Usuario) VALUES (Almacen, Caja, Grupo, Usuario);
    SELECT 'OK' AS Resultado, Usuario AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
