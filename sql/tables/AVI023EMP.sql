-- Companies (empresas) a customer may belong to: brireBex.ucClientes lists them (sp_EmpresasPorNombre) in its company combo.
CREATE TABLE AVI023EMP (
    Empresa                  INT           NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(100)  NOT NULL,
    Usuario                  VARCHAR(15)   NULL,
    `Fecha de actualizacion` DATE          NULL,
    PRIMARY KEY (Empresa)
);
