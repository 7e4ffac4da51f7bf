-- What each group of AVI004GRU is authorised for among the options of AVI004OPC (Autorizado), kept by the
-- tree of aviAutGruposYUsuarios through evdeRia.clsMantAutorizaciones; an option with no row is not authorised.
CREATE TABLE AVI004AUT (
    Grupo                    INT          NOT NULL,
    Opcion                   INT          NOT NULL,
    Autorizado               BOOLEAN      NOT NULL DEFAULT FALSE,
    PRIMARY KEY (Grupo, Opcion)
);
