-- Supplier types of the RENMENO addenda, with the default purchase-order and Referencia1 texts and what to do with them (database Addendas; AddaRenmeno).
CREATE TABLE RENMENOTiposDeProveedor (
    TipoDeProveedor      VARCHAR(10)   NOT NULL,
    Descripcion          VARCHAR(60)   NOT NULL,
    AccionOrdenDeCompra  VARCHAR(100)  NULL,
    TextoOrdenDeCompra   VARCHAR(50)   NULL,
    AccionReferencia1    VARCHAR(100)  NULL,
    TextoReferencia1     VARCHAR(50)   NULL,
    PRIMARY KEY (TipoDeProveedor)
);
