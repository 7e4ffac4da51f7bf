-- A product's stock in each store (existencias): shelf, minimum and maximum stock and the quantity on hand.
-- Kept by evdeRia.clsMantExistencias (sp_RegrabarDatosExistencia, from quabeLio's product screen); sp_DatosProducto
-- shows the store's row with the product.
CREATE TABLE AVI010EXI (
    Almacen                  INT          NOT NULL,
    Producto                 VARCHAR(50)  NOT NULL,
    Anaquel                  VARCHAR(10)  NULL,
    `Stock minimo`           DOUBLE       NOT NULL DEFAULT 0,
    `Stock maximo`           DOUBLE       NOT NULL DEFAULT 0,
    Existencia               DOUBLE       NOT NULL DEFAULT 0,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Almacen, Producto)
);
