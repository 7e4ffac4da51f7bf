-- Customers (clientes): 049_brireBex keeps them; 036_garneLix's statement and sale (sp_DatosVenta) read their name, company and price list.
CREATE TABLE AVI023CLI (
    Cliente                      INT           NOT NULL,
    Nombre                       VARCHAR(100)  NOT NULL DEFAULT '',
    Empresa                      VARCHAR(100)  NULL,
    `Lista de precios asignada`  INT           NULL,
    PRIMARY KEY (Cliente)
);
