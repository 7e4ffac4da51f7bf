-- Adds a group; the database gives the number (evdeRia.clsMantGrupos.GrabarGrupo, aviAutGruposYUsuarios.frmGrupos). Status row:
-- Resultado 'OK' and the new number in Llave, or 'NOK' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarGrupo(IN Descripcion VARCHAR(60))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI004GRU (Descripcion) VALUES (TRIM(Descripcion));
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
