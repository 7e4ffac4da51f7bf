-- One legend by its number with its lines (evdeRia.clsMantLeyendas.ConsultaDatosLeyendas): one row per line,
-- the title repeated on each; a legend without lines gives one row with a null Renglon; no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosLeyenda(IN Leyenda INT)
BEGIN
    SELECT l.Leyenda, l.Descripcion, l.Usuario, l.`Fecha de actualizacion`,
           r.Renglon, r.Descripcion AS DescripcionLeyenda
    FROM AVI021LEY l
    LEFT JOIN AVI021REN r ON r.Leyenda = l.Leyenda
    WHERE l.Leyenda = Leyenda
    ORDER BY r.Renglon;
END //
DELIMITER ;
