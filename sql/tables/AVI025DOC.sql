-- Documents handed in as payment of a sale. 029_aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI025DOC (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    Consecutivo          INT            NOT NULL DEFAULT 0,
    Secuencia            INT            NOT NULL DEFAULT 0,
    FormaDePago          CHAR(2)        NULL,
    Institucion          VARCHAR(100)   NULL,
    Documento            VARCHAR(50)    NULL,
    Valor                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    NumeroDeInstitucion  INT            NULL,
    KEY (Almacen, Caja, Operacion)
);
