-- Taxes withheld and transferred by line of a sale. aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI028IRT (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    -- clsFactura: the line (AVI028V02 Secuencia), the tax (AVI015IMP Llave), the amount it is taken on and the tax amount.
    Secuencia  INT            NOT NULL DEFAULT 0,
    Llave      INT            NULL,
    Base       DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Importe    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    KEY (Almacen, Caja, Operacion)
);
