-- The concepts of the CFDI 4.0 of a credit note, one row per line (Secuencia), written by evdeRia.clsMantNDC40.GrabarDatosConceptoNDC40
-- (sp_GrabarDatosConceptoNDC40, clsFactura.clsNotaDeCredito40).
CREATE TABLE ConceptoNDC40 (
    NotaDeCredito     INT            NOT NULL,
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
    PRIMARY KEY (NotaDeCredito, Secuencia)
);
