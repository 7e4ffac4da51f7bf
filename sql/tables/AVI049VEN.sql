-- Sellers (vendedores), kept by 015_aviVendedores; sp_DatosVenta shows a sale's seller by Nombre.
CREATE TABLE AVI049VEN (
    Vendedor  INT           NOT NULL,
    Nombre    VARCHAR(100)  NOT NULL DEFAULT '',
    PRIMARY KEY (Vendedor)
);
