-- The concepts of a CFDI 4.0 of a sale, one row per line (Secuencia), written by evdeRia.clsMantCFDI40.GrabarDatosConcepto40
-- (sp_GrabarDatosConcepto40, clsFactura) and read by sp_ConsultaDatosConcepto40ACO for the printed invoice.
CREATE TABLE Concepto40 (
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
    ObjetoImp         VARCHAR(2)     NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia)
);
