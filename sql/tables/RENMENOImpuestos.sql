-- Taxes of the RENMENO addenda of an invoice, R (retenido) and T (trasladado) numbered together by Secuencia; written by sp_RENMENORegistrarAddenda04 for AddaRenmeno.
CREATE TABLE RENMENOImpuestos (
    Serie           VARCHAR(25)  NOT NULL,
    Folio           INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeImpuesto  CHAR(1)      NOT NULL,
    Tipo            VARCHAR(50)  NULL,
    Tasa            VARCHAR(20)  NULL,
    Importe         DOUBLE       NOT NULL DEFAULT 0,
    PRIMARY KEY (Serie, Folio, Secuencia)
);
