-- Deletes every authorisation of a group, first step of deleting it in aviAutGruposYUsuarios (evdeRia.clsMantAutorizaciones.BorrarAutorizaciones).
-- Status row: Resultado 'OK' (also when it had none), or 'NOK' with the reason in "Codigo de error"; Llave is the group.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarAutorizaciones(IN Grupo INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Grupo AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE a FROM AVI004AUT a WHERE a.Grupo = Grupo;
    SELECT 'OK' AS Resultado, Grupo AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
