-- Every size ordered by description (evdeRia.clsConsTallas.ConsultaTallasPorNombre, the "Tallas" table of clsMantProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TallasPorNombre()
BEGIN
    SELECT t.Talla, t.Descripcion, t.Usuario, t.`Fecha de actualizacion`
    FROM AVI046TAL t
    ORDER BY t.Descripcion;
END //
DELIMITER ;
