-- Customs entries (pedimentos) of the parts of the lines of a sale (AVI028PAR), read by sp_DatosInformacionAduanaPorParte (clsFactura).
CREATE TABLE AVI028PIA (
    Almacen    INT          NOT NULL,
    Caja       INT          NOT NULL,
    Operacion  BIGINT       NOT NULL,
    Secuencia  INT          NOT NULL,
    Parte      INT          NOT NULL,
    Pedimento  VARCHAR(21)  NOT NULL,
    KEY (Almacen, Caja, Operacion)
);
