-- Deletes a size (evdeRia.clsMantTallas.BorrarDatosTalla). Status row: Resultado 'OK', or 'ERROR' with
-- the reason in "Codigo de error" (no such size, or rows of other tables still use it); Llave is the size.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarTalla(IN Talla INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Talla AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE t FROM AVI046TAL t WHERE t.Talla = Talla;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Talla AS Llave, 'La talla no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Talla AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
