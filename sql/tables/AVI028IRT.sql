-- Taxes withheld and transferred by line of a sale. 029_aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI028IRT (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    KEY (Almacen, Caja, Operacion)
);
