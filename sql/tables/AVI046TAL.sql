-- Sizes (tallas), kept by aviTallas through evdeRia.clsMantTallas; clsBuscar's finder lists it by Descripcion.
CREATE TABLE AVI046TAL (
    Talla                    INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Talla)
);
