-- Legends (leyendas) of tickets and documents: the title of each, kept by aviLeyendas through
-- evdeRia.clsMantLeyendas; clsBuscar's finder lists it by Descripcion. Its lines are in AVI021REN.
CREATE TABLE AVI021LEY (
    Leyenda                  INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Leyenda)
);
