-- Files of a global invoice: PDF, XML and extra (cancellation) XML with their names, one row per Serie and Folio;
-- written by sp_GrabarFacturaPDF_XML_XMLC_G (clsLevantaPDFXML.frmLevantarPDFyXMLSP process G, evdeRia.clsMantCFDI33G/40G).
CREATE TABLE FacturaPDFyXMLG (
    Serie           VARCHAR(25)   NOT NULL,
    Folio           VARCHAR(50)   NOT NULL,
    NombrePDF       VARCHAR(255)  NULL,
    FacturaPDF      LONGBLOB      NULL,
    NombreXML       VARCHAR(255)  NULL,
    FacturaXML      LONGBLOB      NULL,
    NombreXMLC      VARCHAR(255)  NULL,
    XMLCancelacion  LONGBLOB      NULL,
    PRIMARY KEY (Serie, Folio)
);
