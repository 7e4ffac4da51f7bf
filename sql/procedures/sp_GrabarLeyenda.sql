-- Adds a legend's title; the database gives the number (evdeRia.clsMantLeyendas.GrabarLeyenda). Status row:
-- Resultado 'OK' and the new number in Llave, or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarLeyenda(IN Descripcion VARCHAR(60), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI021LEY (Descripcion, Usuario, `Fecha de actualizacion`)
    VALUES (Descripcion, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
