-- One letterhead by its number with its lines (evdeRia.clsMantMembretes.ConsultaDatosMembretes): one row per line,
-- the title repeated on each; a letterhead without lines gives one row with a null Renglon; no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMembrete(IN Membrete INT)
BEGIN
    SELECT m.Membrete, m.Descripcion, m.Usuario, m.`Fecha de actualizacion`,
           r.Renglon, r.Descripcion AS DescripcionMembrete
    FROM AVI020MEM m
    LEFT JOIN AVI020REN r ON r.Membrete = m.Membrete
    WHERE m.Membrete = Membrete
    ORDER BY r.Renglon;
END //
DELIMITER ;
