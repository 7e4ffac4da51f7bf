-- Files of a credit note: PDF, XML and extra (cancellation) XML with their names, one row per NotaDeCredito;
-- written by sp_GrabarNDCPDF_XML_XMLC (clsLevantaPDFXML.clsLevantaNDCPDFyXML, evdeRia.clsMantCFDI33/40).
CREATE TABLE NDCPDFyXML (
    NotaDeCredito   INT           NOT NULL,
    NombrePDF       VARCHAR(255)  NULL,
    FacturaPDF      LONGBLOB      NULL,
    NombreXML       VARCHAR(255)  NULL,
    FacturaXML      LONGBLOB      NULL,
    NombreXMLC      VARCHAR(255)  NULL,
    XMLCancelacion  LONGBLOB      NULL,
    PRIMARY KEY (NotaDeCredito)
);
