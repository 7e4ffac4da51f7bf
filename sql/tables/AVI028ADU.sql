-- Customs entries (pedimentos) of the lines of a sale, for the InformacionAduanera of its invoice (sp_DatosAduanaPorConcepto, clsFactura).
CREATE TABLE AVI028ADU (
    Almacen          INT          NOT NULL,
    Caja             INT          NOT NULL,
    Operacion        BIGINT       NOT NULL,
    Secuencia        INT          NOT NULL,
    NumeroPedimento  VARCHAR(21)  NOT NULL,
    KEY (Almacen, Caja, Operacion)
);
