-- Adds a document type; the database gives the number. Status row: Resultado 'OK' and the new number in Llave,
-- or 'ERROR' with the message in "Codigo de error" (evdeRia.clsMantTiposDeDocumento.GrabarDatosDocumento).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarTipoDeDocumento(IN Descripcion CHAR(60), IN FechaDeActualizacion CHAR(10), IN Usuario CHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI006TDD (Descripcion, Usuario, `Fecha de actualizacion`)
    VALUES (Descripcion, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
