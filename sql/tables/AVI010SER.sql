-- Serial numbers of a product (numeros de serie), with the purchase invoice they came with and whether the piece
-- was sold, returned or cancelled (evdeRia.clsMantNumDeSerie; quabeLio's product screen lists them).
CREATE TABLE AVI010SER (
    Registro            INT          NOT NULL AUTO_INCREMENT,
    Producto            VARCHAR(50)  NOT NULL,
    Serie               VARCHAR(50)  NULL,
    Proveedor           INT          NULL,
    Factura             INT          NULL,
    `Letra de factura`  VARCHAR(2)   NULL,
    Vendido             BOOLEAN      NOT NULL DEFAULT 0,
    Devuelto            BOOLEAN      NOT NULL DEFAULT 0,
    Cancelado           BOOLEAN      NOT NULL DEFAULT 0,
    PRIMARY KEY (Registro)
);
