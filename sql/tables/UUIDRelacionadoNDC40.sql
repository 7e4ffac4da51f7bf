-- The invoices a CFDI 4.0 credit note relates to (SAT c_TipoRelacion, UUID), written by evdeRia.clsMantNDC40.GrabarUUIDRelacionadosNDC40
-- (sp_GrabarUUIDRelacionadosNDC40, clsFactura.clsNotaDeCredito40).
CREATE TABLE UUIDRelacionadoNDC40 (
    NotaDeCredito   INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeRelacion  VARCHAR(2)   NOT NULL,
    UUID            VARCHAR(50)  NOT NULL,
    PRIMARY KEY (NotaDeCredito, Secuencia)
);
