-- Files of an invoice (CFDI 3.2/3.3/4.0 of a sale): PDF, XML and extra (cancellation) XML with their names, one row per
-- Almacen, Caja, Operacion and Consecutivo; written by sp_GrabarFacturaPDF_XML_XMLC (clsLevantaPDFXML.clsLevantaPDFyXML, evdeRia.clsMantCFDI3x/40).
CREATE TABLE FacturaPDFyXML (
    Almacen         INT           NOT NULL,
    Caja            INT           NOT NULL,
    Operacion       BIGINT        NOT NULL,
    Consecutivo     INT           NOT NULL,
    NombrePDF       VARCHAR(255)  NULL,
    FacturaPDF      LONGBLOB      NULL,
    NombreXML       VARCHAR(255)  NULL,
    FacturaXML      LONGBLOB      NULL,
    NombreXMLC      VARCHAR(255)  NULL,
    XMLCancelacion  LONGBLOB      NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
