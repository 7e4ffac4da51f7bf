-- Records the header of an invoice's RENMENO addenda and clears what an earlier run left for the same Serie and Folio
-- (evdeRia.clsAddendaRenmeno.DSRegistrarAddenda, called first). Status row: Resultado 'OK' or 'ERROR' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENORegistrarAddenda(IN Folio INT, IN Serie VARCHAR(25), IN Version VARCHAR(10),
    IN TipoDocumento VARCHAR(50), IN Fecha VARCHAR(10), IN OrdenCompra VARCHAR(50), IN Referencia1 VARCHAR(50),
    IN Referencia2 VARCHAR(50), IN TipoMoneda VARCHAR(10), IN TipoCambio VARCHAR(20), IN ImporteConLetra VARCHAR(500),
    IN CodigoProveedor VARCHAR(50), IN PlantaEntrega VARCHAR(50), IN Calle VARCHAR(100), IN NoExterior VARCHAR(50),
    IN NoInterior VARCHAR(50), IN CodigoPostal VARCHAR(10), IN Subtotal DOUBLE, IN Total DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Folio AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE d FROM RENMENODetalles d WHERE d.Serie = Serie AND d.Folio = Folio;
    DELETE d FROM RENMENODescuentos d WHERE d.Serie = Serie AND d.Folio = Folio;
    DELETE i FROM RENMENOImpuestos i WHERE i.Serie = Serie AND i.Folio = Folio;
    DELETE f FROM RENMENOFacturas f WHERE f.Serie = Serie AND f.Folio = Folio;
    INSERT INTO RENMENOFacturas (Serie, Folio, Version, TipoDocumento, Fecha, OrdenCompra, Referencia1, Referencia2,
        TipoMoneda, TipoCambio, ImporteConLetra, CodigoProveedor, PlantaEntrega, Calle, NoExterior, NoInterior,
        CodigoPostal, Subtotal, Total)
    VALUES (Serie, Folio, Version, TipoDocumento, Fecha, OrdenCompra, Referencia1, Referencia2,
        TipoMoneda, TipoCambio, ImporteConLetra, CodigoProveedor, PlantaEntrega, Calle, NoExterior, NoInterior,
        CodigoPostal, Subtotal, Total);
    SELECT 'OK' AS Resultado, Folio AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
