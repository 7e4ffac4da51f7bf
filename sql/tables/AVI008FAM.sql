-- Product families (familias) within a department, kept by aviFamilias through evdeRia.clsMantFamilias;
-- clsBuscar's finder lists a department's families by Descripcion.
CREATE TABLE AVI008FAM (
    Familia                  INT          NOT NULL AUTO_INCREMENT,
    Departamento             INT          NOT NULL,
    Descripcion              VARCHAR(60)  NOT NULL,
    Observaciones            VARCHAR(100) NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Familia),
    FOREIGN KEY (Departamento) REFERENCES AVI007DEP (Departamento)
);
