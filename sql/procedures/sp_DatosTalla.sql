-- One size by its number (evdeRia.clsMantTallas.ConsultaDatosTallas); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosTalla(IN Talla INT)
BEGIN
    SELECT t.Talla, t.Descripcion, t.Usuario, t.`Fecha de actualizacion`
    FROM AVI046TAL t
    WHERE t.Talla = Talla;
END //
DELIMITER ;
