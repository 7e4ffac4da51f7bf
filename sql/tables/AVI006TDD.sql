-- Document types, kept by aviTiposDeDocumento through evdeRia.clsMantTiposDeDocumento (Char parameters,
-- hence CHAR columns); clsBuscar's finder lists it by Descripcion, keyed by Documento; norraNix lists it by name.
CREATE TABLE AVI006TDD (
    Documento                INT       NOT NULL AUTO_INCREMENT,
    Descripcion              CHAR(60)  NOT NULL,
    Usuario                  CHAR(15)  NULL,
    `Fecha de actualizacion` DATE      NULL,
    PRIMARY KEY (Documento)
);
