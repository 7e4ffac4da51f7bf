-- Localities (towns) by state (EMCL); read by spObtenerColoniasPorCodigoPostal (bridaTra.frmBuscarPorCP).
CREATE TABLE Localidades (
    Estado    VARCHAR(2)   NOT NULL,
    Localidad VARCHAR(2)   NOT NULL,
    Nombre    VARCHAR(150) NOT NULL,
    PRIMARY KEY (Estado, Localidad)
);
