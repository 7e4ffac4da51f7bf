-- SAT units of measure (c_ClaveUnidad); quabeLio's product screen offers them through sp_UnidadDeMedidaPorNombreSAT.
-- Some rows of the public catalogue.
CREATE TABLE SATClaveUnidad (
    ClaveUnidad  VARCHAR(3)    NOT NULL,
    Nombre       VARCHAR(150)  NOT NULL,
    PRIMARY KEY (ClaveUnidad)
);
INSERT INTO SATClaveUnidad (ClaveUnidad, Nombre) VALUES
    ('H87', 'Pieza'), ('E48', 'Unidad de servicio'), ('ACT', 'Actividad'), ('KGM', 'Kilogramo'), ('GRM', 'Gramo'),
    ('LTR', 'Litro'), ('MTR', 'Metro'), ('XBX', 'Caja'), ('XPK', 'Paquete'), ('SET', 'Conjunto'), ('PR', 'Par');
