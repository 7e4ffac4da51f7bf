-- Security groups (grupos) of users, kept by aviAutGruposYUsuarios (ucAutGruposYUsuarios, frmGrupos) through
-- evdeRia.clsMantGrupos / clsConsGrupos. Group 1 "Administradores" is the one the control does not let delete.
CREATE TABLE AVI004GRU (
    Grupo                    INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    PRIMARY KEY (Grupo)
);
INSERT INTO AVI004GRU (Grupo, Descripcion) VALUES (1, 'Administradores');
