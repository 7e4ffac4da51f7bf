-- Deletes a register and its cashier assignments (evdeRia.clsMantCajas.BorrarCaja, aviCajas.ucCajas). Status row:
-- Resultado 'OK', or 'NOK' with the reason in "Codigo de error" (no such register); Llave is the register.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCaja(IN Almacen INT, IN Caja INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Caja AS Llave, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    DELETE j FROM AVI003CJR j WHERE j.Almacen = Almacen AND j.Caja = Caja;
    DELETE c FROM AVI003CAJ c WHERE c.Almacen = Almacen AND c.Caja = Caja;
    IF ROW_COUNT() = 0 THEN
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Caja AS Llave, 'La caja no existe' AS `Codigo de error`;
    ELSE
        COMMIT;
        SELECT 'OK' AS Resultado, Caja AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
