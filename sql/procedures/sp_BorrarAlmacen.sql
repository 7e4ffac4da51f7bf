-- Deletes a store (evdeRia.clsMantAlmacenes.BorrarDatosAlmacen, norraNix.ucAlmacen); the return value is the number
-- of stores deleted (0 when it did not exist).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarAlmacen(IN Almacen INT, OUT RETURN_VALUE INT)
BEGIN
    DELETE FROM AVI002ALM WHERE AVI002ALM.Almacen = Almacen;
    SET RETURN_VALUE = ROW_COUNT();
END //
DELIMITER ;
