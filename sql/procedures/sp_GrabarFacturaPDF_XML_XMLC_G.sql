-- Stores the PDF, XML and extra XML of a global invoice in FacturaPDFyXMLG (clsLevantaPDFXML.frmLevantarPDFyXMLSP process G through evdeRia.clsMantCFDI33G/40G, clsMantCFDI40.GrabarPDFyXML40G).
-- A name or file sent as NULL keeps what is stored (a cancellation sends only its XML). Status row: Resultado 'OK', or
-- 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarFacturaPDF_XML_XMLC_G(IN Serie VARCHAR(25), IN Folio VARCHAR(50),
    IN NombrePDF VARCHAR(255), IN FacturaPDF LONGBLOB, IN NombreXML VARCHAR(255), IN FacturaXML LONGBLOB,
    IN NombreXMLC VARCHAR(255), IN XMLCancelacion LONGBLOB)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO FacturaPDFyXMLG (Serie, Folio, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    VALUES (Serie, Folio, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    ON DUPLICATE KEY UPDATE
        FacturaPDFyXMLG.NombrePDF = COALESCE(NombrePDF, FacturaPDFyXMLG.NombrePDF),
        FacturaPDFyXMLG.FacturaPDF = COALESCE(FacturaPDF, FacturaPDFyXMLG.FacturaPDF),
        FacturaPDFyXMLG.NombreXML = COALESCE(NombreXML, FacturaPDFyXMLG.NombreXML),
        FacturaPDFyXMLG.FacturaXML = COALESCE(FacturaXML, FacturaPDFyXMLG.FacturaXML),
        FacturaPDFyXMLG.NombreXMLC = COALESCE(NombreXMLC, FacturaPDFyXMLG.NombreXMLC),
        FacturaPDFyXMLG.XMLCancelacion = COALESCE(XMLCancelacion, FacturaPDFyXMLG.XMLCancelacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
