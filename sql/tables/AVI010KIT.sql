-- The products that make up a kit in a store, with their quantities (evdeRia.clsMantProductos: sp_GrabarProductoDeKit,
-- sp_BorrarProductosDeKit, sp_ConsultaProductosDeKit), kept from quabeLio's product screen.
CREATE TABLE AVI010KIT (
    Almacen                  INT          NOT NULL,
    Producto                 VARCHAR(50)  NOT NULL,
    `Producto de kit`        VARCHAR(50)  NOT NULL,
    `Cantidad de productos`  DOUBLE       NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen, Producto, `Producto de kit`)
);
