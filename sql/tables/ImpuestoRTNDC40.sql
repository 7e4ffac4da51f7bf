-- The taxes of the concepts of the CFDI 4.0 of a credit note: TipoDeImpuesto R (withheld) or T (transferred), written by
-- evdeRia.clsMantNDC40.GrabarDatosImpuestosNDCRT40 (sp_GrabarDatosImpuestosNDCRT40, clsFactura.clsNotaDeCredito40).
CREATE TABLE ImpuestoRTNDC40 (
    NotaDeCredito   INT            NOT NULL,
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
    KEY (NotaDeCredito)
);
