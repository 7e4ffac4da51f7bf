-- Stores the PDF, XML and extra XML of an invoice in FacturaPDFyXML (clsLevantaPDFXML.frmLevantarPDFyXMLSP process I through evdeRia.clsMantCFDI32/33/40.GrabarPDFyXML3x/40, clsMantNDC40.GrabarPDFyXML40).
-- A name or file sent as NULL keeps what is stored (a cancellation sends only its XML). Status row: Resultado 'OK', or
-- 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarFacturaPDF_XML_XMLC(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN NombrePDF VARCHAR(255), IN FacturaPDF LONGBLOB, IN NombreXML VARCHAR(255), IN FacturaXML LONGBLOB,
    IN NombreXMLC VARCHAR(255), IN XMLCancelacion LONGBLOB)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO FacturaPDFyXML (Almacen, Caja, Operacion, Consecutivo, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    VALUES (Almacen, Caja, Operacion, Consecutivo, NombrePDF, FacturaPDF, NombreXML, FacturaXML, NombreXMLC, XMLCancelacion)
    ON DUPLICATE KEY UPDATE
        FacturaPDFyXML.NombrePDF = COALESCE(NombrePDF, FacturaPDFyXML.NombrePDF),
        FacturaPDFyXML.FacturaPDF = COALESCE(FacturaPDF, FacturaPDFyXML.FacturaPDF),
        FacturaPDFyXML.NombreXML = COALESCE(NombreXML, FacturaPDFyXML.NombreXML),
        FacturaPDFyXML.FacturaXML = COALESCE(FacturaXML, FacturaPDFyXML.FacturaXML),
        FacturaPDFyXML.NombreXMLC = COALESCE(NombreXMLC, FacturaPDFyXML.NombreXMLC),
        FacturaPDFyXML.XMLCancelacion = COALESCE(XMLCancelacion, FacturaPDFyXML.XMLCancelacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
