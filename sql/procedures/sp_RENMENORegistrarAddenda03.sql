-- Records the discount of an invoice's RENMENO addenda (evdeRia.clsAddendaRenmeno.DSRegistrarAddenda03).
-- Status row: Resultado 'OK' or 'ERROR' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENORegistrarAddenda03(IN Folio INT, IN Serie VARCHAR(25), IN Tipo VARCHAR(50),
    IN Descripcion VARCHAR(255), IN Importe DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Folio AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO RENMENODescuentos (Serie, Folio, Tipo, Descripcion, Importe)
    VALUES (Serie, Folio, Tipo, Descripcion, Importe);
    SELECT 'OK' AS Resultado, Folio AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
