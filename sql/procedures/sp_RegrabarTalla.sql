-- Changes a size's description, user and date (evdeRia.clsMantTallas.RegrabarDatosTalla).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the size.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarTalla(IN Talla INT, IN Descripcion VARCHAR(60), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Talla AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI046TAL t WHERE t.Talla = Talla) THEN
        SELECT 'ERROR' AS Resultado, Talla AS Llave, 'La talla no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI046TAL t
        SET t.Descripcion = Descripcion, t.Usuario = Usuario, t.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE t.Talla = Talla;
        SELECT 'OK' AS Resultado, Talla AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
