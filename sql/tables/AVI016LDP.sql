-- Base price lists (listas de precios base): a percentage with its sign over the product's price (evdeRia.clsMantListasDePrecios:
-- sp_AgregarListaDePreciosBase adds one, sp_ConsultaListasDePreciosBase lists them for 049_brireBex ucClientes).
CREATE TABLE AVI016LDP (
    Lista                          INT            NOT NULL AUTO_INCREMENT,
    Porcentaje                     DECIMAL(18,4)  NOT NULL DEFAULT 0,
    Signo                          CHAR(1)        NULL,
    `Mostrar como opcion de precio` BOOLEAN       NOT NULL DEFAULT 0,
    `Cantidad de producto`         DECIMAL(18,4)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Lista)
);
