-- The web site's opportunities list (elementos de oportunidades), numbered from 1 in page order. Emptied by spRegistrarQuienesSomosYOportunidadesWeb and
-- filled item by item with spRegistrarElementoOportunidadesWeb (aviPaginaWeb through evdeRia.clsMantProductos).
CREATE TABLE AVI050OPO (
    Id          INT           NOT NULL,
    Descripcion VARCHAR(256)  NULL,
    PRIMARY KEY (Id)
);
