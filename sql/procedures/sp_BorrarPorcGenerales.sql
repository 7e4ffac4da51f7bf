-- Deletes a price-list percentage (evdeRia.clsMantPorcGenerales.BorrarDatosPorcGenerales). Status row: Resultado 'OK',
-- or 'ERROR' with the reason in "Codigo de error" (no such list, or rows of other tables still use it); Llave is the list.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarPorcGenerales(IN Lista INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Lista AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE p FROM AVI015PLP p WHERE p.Lista = Lista;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Lista AS Llave, 'La lista no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Lista AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
