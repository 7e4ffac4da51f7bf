-- Files of a payment receipt (CFDI with payment complement): PDF, XML and extra (cancellation) XML with their names, one row
-- per Credito and NumeroDeAbono; written by sp_GrabarFacturaPDF_XML_XMLC_PPD (clsLevantaPDFXML.clsLevantaPDFyXMLPPD, evdeRia.clsMantCFDI33PPD/40PPD).
CREATE TABLE FacturaPDFyXMLPPD (
    Credito         INT           NOT NULL,
    NumeroDeAbono   INT           NOT NULL,
    NombrePDF       VARCHAR(255)  NULL,
    FacturaPDF      LONGBLOB      NULL,
    NombreXML       VARCHAR(255)  NULL,
    FacturaXML      LONGBLOB      NULL,
    NombreXMLC      VARCHAR(255)  NULL,
    XMLCancelacion  LONGBLOB      NULL,
    PRIMARY KEY (Credito, NumeroDeAbono)
);
