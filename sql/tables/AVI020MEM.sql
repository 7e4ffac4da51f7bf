-- Letterheads (membretes) printed at the head of tickets and documents: the title of each; its lines are in AVI020REN.
-- ucCajas (aviCajas) chooses one per document type through evdeRia.clsConsMembretes / clsMantMembretes.
CREATE TABLE AVI020MEM (
    Membrete                 INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Membrete)
);
