-- Records one tax of an invoice's RENMENO addenda, TipoDeImpuesto R (retenido) or T (trasladado)
-- (evdeRia.clsAddendaRenmeno.DSRegistrarAddenda04). Status row: Resultado 'OK' or 'ERROR' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENORegistrarAddenda04(IN Folio INT, IN Secuencia INT, IN Serie VARCHAR(25),
    IN TipoDeImpuesto VARCHAR(1), IN Tipo VARCHAR(50), IN Tasa VARCHAR(20), IN Importe DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Folio AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO RENMENOImpuestos (Serie, Folio, Secuencia, TipoDeImpuesto, Tipo, Tasa, Importe)
    VALUES (Serie, Folio, Secuencia, TipoDeImpuesto, Tipo, Tasa, Importe);
    SELECT 'OK' AS Resultado, Folio AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
