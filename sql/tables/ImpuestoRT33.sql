-- The taxes of the concepts of a CFDI 3.3 of a sale: TipoDeImpuesto R (withheld) or T (transferred), written by
-- evdeRia.clsMantCFDI33.GrabarDatosImpuestosRT33 (sp_GrabarDatosImpuestosRT33, clsFactura.clsFactura33); read by sp_ConsultaDatosImpuestosTR33.
CREATE TABLE ImpuestoRT33 (
    Almacen         INT            NOT NULL,
    Caja            INT            NOT NULL,
    Operacion       BIGINT         NOT NULL,
    Consecutivo     INT            NOT NULL,
    Secuencia       INT            NOT NULL,
    Renglon         INT            NOT NULL AUTO_INCREMENT,
    Base            DECIMAL(18,6)  NOT NULL DEFAULT 0,
    TipoDeImpuesto  CHAR(1)        NOT NULL,
    impuesto        VARCHAR(50)    NULL,
    TipoFactor      VARCHAR(10)    NULL,
    tasa            DECIMAL(18,6)  NOT NULL DEFAULT 0,
    importe         DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ClaveImpuesto   VARCHAR(3)     NULL,
    Porcentaje      INT            NOT NULL DEFAULT 0,
    PRIMARY KEY (Renglon),
    KEY (Almacen, Caja, Operacion, Consecutivo)
);
