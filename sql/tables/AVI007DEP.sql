-- Departments (departamentos), kept by aviDepartamentos through evdeRia.clsMantDepartamentos; clsBuscar's finder lists it by Descripcion.
CREATE TABLE AVI007DEP (
    Departamento             INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    Observaciones            VARCHAR(100) NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Departamento)
);
