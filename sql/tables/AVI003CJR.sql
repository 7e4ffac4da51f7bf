-- Cashiers (cajeros) assigned to a register of AVI003CAJ: users of AVI004USU by group and number. Kept by
-- aviCajas (ucCajas) through evdeRia.clsMantCajeros; aviRptCorteDeCaja lists them for the register's cash count.
CREATE TABLE AVI003CJR (
    Almacen                  INT          NOT NULL,
    Caja                     INT          NOT NULL,
    Grupo                    INT          NOT NULL,
    Usuario                  INT          NOT NULL,
    PRIMARY KEY (Almacen, Caja, Grupo, Usuario)
);
