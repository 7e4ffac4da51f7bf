-- States by country (catalogue database EMCL: estados, municipios, colonias, localidades); read by
-- spObtenerColoniasPorCodigoPostal for bridaTra.frmBuscarPorCP.
CREATE TABLE Estados (
    Pais   VARCHAR(2)   NOT NULL,
    Estado VARCHAR(2)   NOT NULL,
    Nombre VARCHAR(100) NOT NULL,
    PRIMARY KEY (Pais, Estado)
);
