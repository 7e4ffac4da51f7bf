-- The addenda text of a CFDI 3.3 of a sale, read by sp_ConsultaDatoAdendas33 when the printed invoice includes it (AviRptFact33,
-- for a customer with an addenda).
CREATE TABLE Adenda33 (
    Almacen      INT            NOT NULL,
    Caja         INT            NOT NULL,
    Operacion    BIGINT         NOT NULL,
    Consecutivo  INT            NOT NULL,
    Adenda       VARCHAR(4000)  NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
