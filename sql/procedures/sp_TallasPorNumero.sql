-- Every size ordered by number (evdeRia.clsConsTallas.ConsultaTallasPorNumero).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TallasPorNumero()
BEGIN
    SELECT t.Talla, t.Descripcion, t.Usuario, t.`Fecha de actualizacion`
    FROM AVI046TAL t
    ORDER BY t.Talla;
END //
DELIMITER ;
