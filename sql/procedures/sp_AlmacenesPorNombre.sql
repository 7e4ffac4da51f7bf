-- All stores by name (evdeRia.clsMantAlmacenes.ConsultaAlmacenesPorNombre: the store combos list Nombre and keep Almacen).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AlmacenesPorNombre()
BEGIN
    SELECT a.*
    FROM AVI002ALM a
    ORDER BY a.Nombre;
END //
DELIMITER ;
