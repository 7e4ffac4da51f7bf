-- The stored files of the payment receipts of a credit: PDF, XML and cancellation XML with their names, all of them when NumeroDeAbono
-- is 0 (aviRptFact33PPD, DescargarArchivosDeFacturas33PPD, for aviReimprimirFactura's reprint).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosFacturaPDFyXMLPPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT f.NumeroDeAbono, f.NombrePDF, f.FacturaPDF, f.NombreXML, f.FacturaXML, f.NombreXMLC, f.XMLCancelacion
    FROM FacturaPDFyXMLPPD f
    WHERE f.Credito = Credito AND (NumeroDeAbono = 0 OR f.NumeroDeAbono = NumeroDeAbono)
    ORDER BY f.NumeroDeAbono;
END //
DELIMITER ;
