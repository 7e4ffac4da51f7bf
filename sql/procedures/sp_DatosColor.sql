-- One colour by its number (evdeRia.clsMantColores.ConsultaDatosColores); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosColor(IN Color INT)
BEGIN
    SELECT c.Color, c.Descripcion, c.`Color Abreviado`, c.Usuario, c.`Fecha de actualizacion`
    FROM AVI039COL c
    WHERE c.Color = Color;
END //
DELIMITER ;
