-- Neighbourhoods (colonias) with their postal code, municipality and locality (EMCL); searched by postal code
-- through spObtenerColoniasPorCodigoPostal (evdeRia.clsConsColonias.BuscarColoniasPorCP, bridaTra.frmBuscarPorCP).
CREATE TABLE Colonias (
    Colonia      INT          NOT NULL AUTO_INCREMENT,
    Pais         VARCHAR(2)   NOT NULL,
    Estado       VARCHAR(2)   NOT NULL,
    Municipio    VARCHAR(3)   NOT NULL,
    Localidad    VARCHAR(2)   NULL,
    Nombre       VARCHAR(256) NOT NULL,
    CodigoPostal VARCHAR(5)   NOT NULL,
    PRIMARY KEY (Colonia),
    KEY (CodigoPostal)
);
