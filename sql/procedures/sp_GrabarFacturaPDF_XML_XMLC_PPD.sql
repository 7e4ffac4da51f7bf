-- Stores the PDF, XML and extra XML of a payment receipt in FacturaPDFyXMLPPD (clsLevantaPDFXML.frmLevantarPDFyXMLSP process P through evdeRia.clsMantCFDI33PPD/40PPD.GrabarPDFyXML33PPD/40PPD).
-- A name or file sent as NULL keeps what is stored (a cancellation sends only its XML). Status row: Resultado 'OK', or
-- 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarFacturaPDF_XML_XMLC_PPD(IN Credito INT, IN NumeroDeAbono INT,
    IN NombrePDF VARCHAR(255), IN FacturaPDF LONGBLOB, IN NombreXML VARCHAR(255), IN FacturaXML LONGBLOB,
    IN NombreXMLC VARCHAR(255), IN XMLCancelacion LONGBLOB)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO FacturaPDFyXMLPPD (Credito, NumeroDeAbono, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    VALUES (Credito, NumeroDeAbono, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    ON DUPLICATE KEY UPDATE
        FacturaPDFyXMLPPD.NombrePDF = COALESCE(NombrePDF, FacturaPDFyXMLPPD.NombrePDF),
        FacturaPDFyXMLPPD.FacturaPDF = COALESCE(FacturaPDF, FacturaPDFyXMLPPD.FacturaPDF),
        FacturaPDFyXMLPPD.NombreXML = COALESCE(NombreXML, FacturaPDFyXMLPPD.NombreXML),
        FacturaPDFyXMLPPD.FacturaXML = COALESCE(FacturaXML, FacturaPDFyXMLPPD.FacturaXML),
        FacturaPDFyXMLPPD.NombreXMLC = COALESCE(NombreXMLC, FacturaPDFyXMLPPD.NombreXMLC),
        FacturaPDFyXMLPPD.XMLCancelacion = COALESCE(XMLCancelacion, FacturaPDFyXMLPPD.XMLCancelacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
