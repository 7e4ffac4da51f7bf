-- Deletes a presentation (evdeRia.clsMantPresentaciones.BorrarDatosPresentacion). Status row: Resultado 'OK', or 'ERROR'
-- with the reason in "Codigo de error" (no such presentation, or rows of other tables still use it); Llave is the presentation.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarPresentacion(IN Presentacion INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Presentacion AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE p FROM AVI009PRE p WHERE p.Presentacion = Presentacion;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Presentacion AS Llave, 'La presentacion no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Presentacion AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
