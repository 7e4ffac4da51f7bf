-- Deletes a group, last step of deleting it in aviAutGruposYUsuarios (evdeRia.clsMantGrupos.BorrarGrupo). Status row: Resultado 'OK',
-- or 'NOK' with the reason in "Codigo de error" (no such group); Llave is the group.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarGrupo(IN Grupo INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Grupo AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE g FROM AVI004GRU g WHERE g.Grupo = Grupo;
    IF ROW_COUNT() = 0 THEN
        SELECT 'NOK' AS Resultado, Grupo AS Llave, 'El grupo no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Grupo AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
