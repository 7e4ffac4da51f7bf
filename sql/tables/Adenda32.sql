-- The addenda text of a CFDI 3.2 of a sale, read by sp_ConsultaDatoAdendas32 for its printed invoice (AviRptFact32).
CREATE TABLE Adenda32 (
    Almacen      INT            NOT NULL,
    Caja         INT            NOT NULL,
    Operacion    BIGINT         NOT NULL,
    Consecutivo  INT            NOT NULL,
    Adenda       VARCHAR(4000)  NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
