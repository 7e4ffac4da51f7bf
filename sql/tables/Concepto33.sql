-- The concepts of a CFDI 3.3 of a sale, one row per line (Secuencia), written by evdeRia.clsMantCFDI33.GrabarDatosConcepto33
-- (sp_GrabarDatosConcepto33, clsFactura.clsFactura33) and read by sp_ConsultaDatosConcepto33ACO for the printed invoice.
CREATE TABLE Concepto33 (
    Almacen           INT            NOT NULL,
    Caja              INT            NOT NULL,
    Operacion         BIGINT         NOT NULL,
    Consecutivo       INT            NOT NULL,
    Secuencia         INT            NOT NULL,
    ClaveProdServ     VARCHAR(8)     NULL,
    NoIdentificacion  VARCHAR(256)   NULL,
    Cantidad          DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ClaveUnidad       VARCHAR(5)     NULL,
    Unidad            VARCHAR(50)    NULL,
    Descripcion       VARCHAR(1000)  NULL,
    ValorUnitario     DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe           DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Descuento         DECIMAL(18,6)  NOT NULL DEFAULT 0,
    CuentaPredial     VARCHAR(150)   NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia)
);
