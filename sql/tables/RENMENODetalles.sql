-- Lines of the RENMENO addenda of an invoice; written by sp_RENMENORegistrarAddenda02 for AddaRenmeno.
CREATE TABLE RENMENODetalles (
    Serie            VARCHAR(25)    NOT NULL,
    Folio            INT            NOT NULL,
    NoLineaArticulo  VARCHAR(10)    NOT NULL,
    CodigoArticulo   VARCHAR(50)    NULL,
    Descripcion      VARCHAR(1000)  NULL,
    Unidad           VARCHAR(50)    NULL,
    Cantidad         DOUBLE         NOT NULL DEFAULT 0,
    PrecioSinIVA     DOUBLE         NOT NULL DEFAULT 0,
    PrecioConIVA     DOUBLE         NOT NULL DEFAULT 0,
    ImporteSinIVA    DOUBLE         NOT NULL DEFAULT 0,
    ImporteConIVA    DOUBLE         NOT NULL DEFAULT 0,
    PRIMARY KEY (Serie, Folio, NoLineaArticulo)
);
