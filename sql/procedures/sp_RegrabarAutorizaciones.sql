-- Records whether a group is authorised for one option (evdeRia.clsMantAutorizaciones.RegrabarAutorizaciones, one call
-- per node of aviAutGruposYUsuarios's tree). Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error"; Llave is the option.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarAutorizaciones(IN Grupo INT, IN Opcion INT, IN Autorizado INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Opcion AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI004AUT (Grupo, Opcion, Autorizado) VALUES (Grupo, Opcion, Autorizado <> 0)
    ON DUPLICATE KEY UPDATE AVI004AUT.Autorizado = (Autorizado <> 0);
    SELECT 'OK' AS Resultado, Opcion AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
