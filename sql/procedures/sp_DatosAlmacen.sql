-- One store by its number (evdeRia.clsMantAlmacenes.ConsultaDatosAlmacen and others); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosAlmacen(IN Almacen INT)
BEGIN
    SELECT a.*
    FROM AVI002ALM a
    WHERE a.Almacen = Almacen;
END //
DELIMITER ;
