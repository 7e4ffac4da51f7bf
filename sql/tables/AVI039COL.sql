-- Colours (colores), kept by aviColores through evdeRia.clsMantColores; clsBuscar's finder lists it by Descripcion.
CREATE TABLE AVI039COL (
    Color                    INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    `Color Abreviado`        VARCHAR(10)  NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Color)
);
