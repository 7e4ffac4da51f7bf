-- The text lines (renglones) of a letterhead of AVI020MEM, numbered from 1 (evdeRia.clsMantMembretes).
CREATE TABLE AVI020REN (
    Membrete                 INT          NOT NULL,
    Renglon                  INT          NOT NULL,
    Descripcion              VARCHAR(40)  NOT NULL,
    PRIMARY KEY (Membrete, Renglon)
);
