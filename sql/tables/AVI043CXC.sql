-- Receivables (accounts receivable) raised by a sale. 029_aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI043CXC (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    KEY (Almacen, Caja, Operacion)
);
