-- The concepts of a CFDI 3.2 of a sale, one row per line (Secuencia), written by evdeRia.clsMantCFDI32.GrabarDatosConceptos32
-- (sp_GrabarDatosConceptos32, clsFactura) and read by sp_ConsultaDatosConcepto32ACO for the printed invoice.
CREATE TABLE Concepto32 (
    Almacen           INT            NOT NULL,
    Caja              INT            NOT NULL,
    Operacion         BIGINT         NOT NULL,
    Consecutivo       INT            NOT NULL,
    Secuencia         INT            NOT NULL,
    cantidad          DECIMAL(18,6)  NOT NULL DEFAULT 0,
    unidad            VARCHAR(50)    NULL,
    noIdentificacion  VARCHAR(256)   NULL,
    descripcion       VARCHAR(500)   NULL,
    valorUnitario     DECIMAL(18,6)  NOT NULL DEFAULT 0,
    importe           DECIMAL(18,6)  NOT NULL DEFAULT 0,
    cuentaPredial     VARCHAR(256)   NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia)
);
