-- Adds a store with its number, user and date; its data follow through sp_GrabarAlmacenParte1..9
-- (evdeRia.clsMantAlmacenes.GrabarAlmacen, norraNix.ucAlmacen). Status row: Resultado 'OK' and the number in Llave,
-- or 'ERROR' with the message in "Codigo de error" (the number is taken, ...).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacen(IN Almacen INT, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI002ALM (Almacen, Usuario, `Fecha de actualizacion`) VALUES (Almacen, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, Almacen AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
