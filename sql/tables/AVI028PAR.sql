-- Parts of the lines of a sale, for the Parte nodes of its invoice (sp_DatosPartePorConcepto, clsFactura); their customs
-- entries are in AVI028PIA.
CREATE TABLE AVI028PAR (
    Almacen           INT            NOT NULL,
    Caja              INT            NOT NULL,
    Operacion         BIGINT         NOT NULL,
    Secuencia         INT            NOT NULL,
    Parte             INT            NOT NULL,
    ClaveProdServ     VARCHAR(8)     NOT NULL,
    NoIdentificacion  VARCHAR(100)   NULL,
    Cantidad          DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Unidad            VARCHAR(20)    NULL,
    Descripcion       VARCHAR(1000)  NOT NULL DEFAULT '',
    ValorUnitario     DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe           DECIMAL(18,6)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen, Caja, Operacion, Secuencia, Parte)
);
