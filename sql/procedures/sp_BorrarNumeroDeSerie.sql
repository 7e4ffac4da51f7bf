-- Deletes one serial number of a product (evdeRia.clsMantNumDeSerie.BorrarNumeroDeSerie, from quabeLio's product screen);
-- the return value is the number of rows deleted.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarNumeroDeSerie(IN Producto VARCHAR(50), IN Registro INT, OUT RETURN_VALUE INT)
BEGIN
    DELETE FROM AVI010SER WHERE AVI010SER.Registro = Registro AND AVI010SER.Producto = TRIM(Producto);
    SET RETURN_VALUE = ROW_COUNT();
END //
DELIMITER ;
