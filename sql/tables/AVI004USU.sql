-- Users (usuarios) of a group of AVI004GRU: Perfil is the name the lists show, Password as the program sends it
-- (NULL after a reset). Kept by aviAutGruposYUsuarios (ucAutGruposYUsuarios, frmUsuarios, frmAsignarPassword)
-- through evdeRia.clsMantUsuarios / clsConsUsuarios. User 1 "Administrador" is the one the control protects; it
-- enters the program (Principal's access window) with the password "admin" until one is assigned in aviAutGruposYUsuarios.
CREATE TABLE AVI004USU (
    Usuario                  INT            NOT NULL AUTO_INCREMENT,
    Grupo                    INT            NOT NULL,
    Perfil                   VARCHAR(15)    NOT NULL,
    Nombre                   VARCHAR(100)   NULL,
    Ubicacion                VARCHAR(100)   NULL,
    Password                 VARCHAR(4000)  NULL,
    PRIMARY KEY (Usuario),
    KEY (Grupo)
);
INSERT INTO AVI004USU (Usuario, Grupo, Perfil, Nombre, Ubicacion, Password) VALUES (1, 1, 'Administrador', 'Administrador del sistema', '', 'admin');
