-- Records one line of an invoice's RENMENO addenda (evdeRia.clsAddendaRenmeno.DSRegistrarAddenda02).
-- Status row: Resultado 'OK' or 'ERROR' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENORegistrarAddenda02(IN Folio INT, IN Serie VARCHAR(25), IN NoLineaArticulo VARCHAR(10),
    IN CodigoArticulo VARCHAR(50), IN Descripcion VARCHAR(1000), IN Unidad VARCHAR(50), IN Cantidad DOUBLE,
    IN PrecioSinIVA DOUBLE, IN PrecioConIVA DOUBLE, IN ImporteSinIVA DOUBLE, IN ImporteConIVA DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Folio AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO RENMENODetalles (Serie, Folio, NoLineaArticulo, CodigoArticulo, Descripcion, Unidad, Cantidad,
        PrecioSinIVA, PrecioConIVA, ImporteSinIVA, ImporteConIVA)
    VALUES (Serie, Folio, NoLineaArticulo, CodigoArticulo, Descripcion, Unidad, Cantidad,
        PrecioSinIVA, PrecioConIVA, ImporteSinIVA, ImporteConIVA);
    SELECT 'OK' AS Resultado, Folio AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
