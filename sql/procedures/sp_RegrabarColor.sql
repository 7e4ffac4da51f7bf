-- Changes a colour's description, abbreviation, user and date (evdeRia.clsMantColores.RegrabarDatosColor).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the colour.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarColor(IN Color INT, IN Descripcion VARCHAR(60), IN ColorAbreviado VARCHAR(10), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Color AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI039COL c WHERE c.Color = Color) THEN
        SELECT 'ERROR' AS Resultado, Color AS Llave, 'El color no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI039COL c
        SET c.Descripcion = Descripcion, c.`Color Abreviado` = ColorAbreviado, c.Usuario = Usuario,
            c.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE c.Color = Color;
        SELECT 'OK' AS Resultado, Color AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
