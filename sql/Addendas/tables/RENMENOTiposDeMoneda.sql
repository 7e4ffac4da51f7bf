-- Currencies of the RENMENO addenda with their exchange rate (database Addendas); listed by spRENMENOObtenerTiposDeMoneda for AddaRenmeno.
CREATE TABLE RENMENOTiposDeMoneda (
    TipoMoneda    VARCHAR(10)    NOT NULL,
    Descripcion   VARCHAR(60)    NOT NULL,
    TipoDeCambio  DECIMAL(18,6)  NOT NULL DEFAULT 1,
    PRIMARY KEY (TipoMoneda)
);
