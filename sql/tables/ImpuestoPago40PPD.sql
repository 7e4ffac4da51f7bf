-- Taxes of a payment of a CFDI 4.0 receipt: Nivel 'DR' for those of its related document (ImpuestosDR,
-- sp_GrabarDatosImpuestosDRRT40PPD) and 'P' for the payment's own (ImpuestosP, sp_GrabarDatosImpuestosRPRT40PPD /
-- ...TPRT40PPD); TipoDeImpuesto R withheld / T transferred (evdeRia.clsMantCFDI40PPD; syroLia).
CREATE TABLE ImpuestoPago40PPD (
    Cliente         INT            NOT NULL,
    NumeroDePago    INT            NOT NULL,
    Nivel           VARCHAR(2)     NOT NULL,
    Secuencia       INT            NOT NULL DEFAULT 0,
    TipoDeImpuesto  CHAR(1)        NOT NULL,
    Base            DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Impuesto        VARCHAR(50)    NULL,
    TipoFactor      VARCHAR(10)    NULL,
    Tasa            DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe         DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ClaveImpuesto   VARCHAR(3)     NULL,
    Porcentaje      INT            NOT NULL DEFAULT 0,
    KEY (Cliente, NumeroDePago)
);
