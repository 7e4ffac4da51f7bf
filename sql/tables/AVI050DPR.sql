-- The web site's personal data collected list (elementos de datos personales recabados), numbered from 1 in page order. Emptied by spRegistrarAvisoDePrivacidadWeb and
-- filled item by item with spRegistrarElementoDatosPersonalesRecabadosWeb (aviPaginaWeb through evdeRia.clsMantProductos).
CREATE TABLE AVI050DPR (
    Id          INT           NOT NULL,
    Descripcion VARCHAR(256)  NULL,
    PRIMARY KEY (Id)
);
