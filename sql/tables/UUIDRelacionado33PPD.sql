-- The CFDIs a CFDI 3.3 payment receipt relates to (SAT c_TipoRelacion, UUID), written by evdeRia.clsMantCFDI33PPD.
-- GrabarUUIDRelacionados33PPD (sp_GrabarUUIDRelacionados33PPD, clsFactura.clsFactura33PPD).
CREATE TABLE UUIDRelacionado33PPD (
    Credito         INT          NOT NULL,
    NumeroDeAbono   INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeRelacion  VARCHAR(2)   NOT NULL,
    UUID            VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Credito, NumeroDeAbono, Secuencia)
);
