-- The CFDIs a CFDI 4.0 payment receipt of a credit instalment relates to (SAT c_TipoRelacion, UUID), written by
-- evdeRia.clsMantCFDI40PPD.GrabarUUIDRelacionados40PPD (sp_GrabarUUIDRelacionados40PPD; syroLia).
CREATE TABLE UUIDRelacionado40PPD (
    Credito         INT          NOT NULL,
    NumeroDeAbono   INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeRelacion  VARCHAR(2)   NOT NULL,
    UUID            VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Credito, NumeroDeAbono, Secuencia)
);
