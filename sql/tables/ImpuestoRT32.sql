-- The taxes of the concepts of a CFDI 3.2 of a sale: TipoDeImpuesto R (withheld) or T (transferred), written by
-- evdeRia.clsMantCFDI32.GrabarDatosImpuestosRT32 (sp_GrabarDatosImpuestosRT32, clsFactura); read by sp_ConsultaDatosImpuestosTR32.
CREATE TABLE ImpuestoRT32 (
    Almacen         INT            NOT NULL,
    Caja            INT            NOT NULL,
    Operacion       BIGINT         NOT NULL,
    Consecutivo     INT            NOT NULL,
    Secuencia       INT            NOT NULL,
    Renglon         INT            NOT NULL AUTO_INCREMENT,
    SecuenciaRT     INT            NOT NULL DEFAULT 0,
    TipoDeImpuesto  CHAR(1)        NOT NULL,
    impuesto        VARCHAR(50)    NULL,
    tasa            DECIMAL(18,6)  NOT NULL DEFAULT 0,
    importe         DECIMAL(18,6)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Renglon),
    KEY (Almacen, Caja, Operacion, Consecutivo)
);
