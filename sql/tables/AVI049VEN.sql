-- Sellers (vendedores), kept by aviVendedores; sp_DatosVenta shows a sale's seller by Nombre.
CREATE TABLE AVI049VEN (
    Vendedor  INT           NOT NULL,
    Nombre    VARCHAR(100)  NOT NULL DEFAULT '',
    -- clsVentas: the commission the seller earns on a sale or quotation (sp_DatosVendedor).
    `Porcentaje de comision`  DECIMAL(18,4)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Vendedor)
);
