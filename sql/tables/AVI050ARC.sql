-- The web site's ARCO rights list (elementos de derechos ARCO), numbered from 1 in page order. Emptied by spRegistrarAvisoDePrivacidadWeb and
-- filled item by item with spRegistrarElementoARCOWeb (aviPaginaWeb through evdeRia.clsMantProductos).
CREATE TABLE AVI050ARC (
    Id          INT           NOT NULL,
    Descripcion VARCHAR(256)  NULL,
    PRIMARY KEY (Id)
);
