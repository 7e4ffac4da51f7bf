-- Municipalities by state (EMCL); read by spObtenerColoniasPorCodigoPostal (bridaTra.frmBuscarPorCP).
CREATE TABLE Municipios (
    Estado    VARCHAR(2)   NOT NULL,
    Municipio VARCHAR(3)   NOT NULL,
    Nombre    VARCHAR(150) NOT NULL,
    PRIMARY KEY (Estado, Municipio)
);
