-- Stores the PDF, XML and extra XML of a credit note in NDCPDFyXML (clsLevantaPDFXML.frmLevantarPDFyXMLSP process E through evdeRia.clsMantCFDI33.GrabarNDCPDFyXML33, clsMantCFDI40.GrabarNDCPDFyXML40).
-- A name or file sent as NULL keeps what is stored (a cancellation sends only its XML). Status row: Resultado 'OK', or
-- 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarNDCPDF_XML_XMLC(IN NotaDeCredito INT,
    IN NombrePDF VARCHAR(255), IN FacturaPDF LONGBLOB, IN NombreXML VARCHAR(255), IN FacturaXML LONGBLOB,
    IN NombreXMLC VARCHAR(255), IN XMLCancelacion LONGBLOB)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO NDCPDFyXML (NotaDeCredito, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    VALUES (NotaDeCredito, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    ON DUPLICATE KEY UPDATE
        NDCPDFyXML.NombrePDF = COALESCE(NombrePDF, NDCPDFyXML.NombrePDF),
        NDCPDFyXML.FacturaPDF = COALESCE(FacturaPDF, NDCPDFyXML.FacturaPDF),
        NDCPDFyXML.NombreXML = COALESCE(NombreXML, NDCPDFyXML.NombreXML),
        NDCPDFyXML.FacturaXML = COALESCE(FacturaXML, NDCPDFyXML.FacturaXML),
        NDCPDFyXML.NombreXMLC = COALESCE(NombreXMLC, NDCPDFyXML.NombreXMLC),
        NDCPDFyXML.XMLCancelacion = COALESCE(XMLCancelacion, NDCPDFyXML.XMLCancelacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
