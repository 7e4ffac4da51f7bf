-- Deletes a colour (evdeRia.clsMantColores.BorrarDatosColor). Status row: Resultado 'OK', or 'ERROR' with
-- the reason in "Codigo de error" (no such colour, or rows of other tables still use it); Llave is the colour.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarColor(IN Color INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Color AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM AVI039COL c WHERE c.Color = Color;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Color AS Llave, 'El color no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Color AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
