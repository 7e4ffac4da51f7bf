-- The addenda text of a CFDI 4.0 of a sale, written by evdeRia.clsMantCFDI40.GrabarDatosAdenda40 (sp_GrabarDatosAdenda40) and read by
-- sp_ConsultaDatoAdendas40 when the printed invoice includes it (aviRptFact40).
CREATE TABLE Adenda40 (
    Almacen      INT            NOT NULL,
    Caja         INT            NOT NULL,
    Operacion    BIGINT         NOT NULL,
    Consecutivo  INT            NOT NULL,
    Adenda       VARCHAR(4000)  NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
