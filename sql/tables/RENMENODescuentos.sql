-- Discount of the RENMENO addenda of an invoice, one per invoice (an empty one when it has none); written by sp_RENMENORegistrarAddenda03 for AddaRenmeno.
CREATE TABLE RENMENODescuentos (
    Serie        VARCHAR(25)   NOT NULL,
    Folio        INT           NOT NULL,
    Tipo         VARCHAR(50)   NULL,
    Descripcion  VARCHAR(255)  NULL,
    Importe      DOUBLE        NOT NULL DEFAULT 0,
    PRIMARY KEY (Serie, Folio)
);
