-- The text lines (renglones) of a legend of AVI021LEY, numbered from 1 (aviLeyendas, evdeRia.clsMantLeyendas).
CREATE TABLE AVI021REN (
    Leyenda                  INT          NOT NULL,
    Renglon                  INT          NOT NULL,
    Descripcion              VARCHAR(40)  NOT NULL,
    PRIMARY KEY (Leyenda, Renglon)
);
