-- Header of the RENMENO addenda recorded for an invoice (Serie, Folio); written by sp_RENMENORegistrarAddenda for AddaRenmeno.
CREATE TABLE RENMENOFacturas (
    Serie            VARCHAR(25)   NOT NULL,
    Folio            INT           NOT NULL,
    Version          VARCHAR(10)   NULL,
    TipoDocumento    VARCHAR(50)   NULL,
    Fecha            VARCHAR(10)   NULL,
    OrdenCompra      VARCHAR(50)   NULL,
    Referencia1      VARCHAR(50)   NULL,
    Referencia2      VARCHAR(50)   NULL,
    TipoMoneda       VARCHAR(10)   NULL,
    TipoCambio       VARCHAR(20)   NULL,
    ImporteConLetra  VARCHAR(500)  NULL,
    CodigoProveedor  VARCHAR(50)   NULL,
    PlantaEntrega    VARCHAR(50)   NULL,
    Calle            VARCHAR(100)  NULL,
    NoExterior       VARCHAR(50)   NULL,
    NoInterior       VARCHAR(50)   NULL,
    CodigoPostal     VARCHAR(10)   NULL,
    Subtotal         DOUBLE        NOT NULL DEFAULT 0,
    Total            DOUBLE        NOT NULL DEFAULT 0,
    PRIMARY KEY (Serie, Folio)
);
