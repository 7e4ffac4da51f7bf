-- Deletes a bank (evdeRia.clsMantBancos.BorrarDatosBanco). Status row: Resultado 'OK', or 'ERROR' with
-- the reason in "Codigo de error" (no such bank, or rows of other tables still use it); Llave is the bank.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarBanco(IN Banco INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Banco AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE b FROM AVI012BAN b WHERE b.Banco = Banco;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Banco AS Llave, 'El banco no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Banco AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
