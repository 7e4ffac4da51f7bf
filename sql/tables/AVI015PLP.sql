-- Price-list percentages (porcentajes generales): a list's description, its percentage with the sign over the base list,
-- whether sales offer it as a price option and from what quantity; kept by aviMantPorcGenerales through
-- evdeRia.clsMantPorcGenerales; clsBuscar's finder lists it by Descripcion. List 0 is the base list.
CREATE TABLE AVI015PLP (
    Lista                           INT            NOT NULL,
    Descripcion                     VARCHAR(100)   NOT NULL,
    Porcentaje                      DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Signo                           CHAR(1)        NULL,
    `Mostrar como opcion de precio` BOOLEAN        NOT NULL DEFAULT 0,
    `Cantidad de producto`          DECIMAL(18,3)  NOT NULL DEFAULT 0,
    Usuario                         VARCHAR(15)    NULL,
    `Fecha de actualizacion`        DATE           NULL,
    PRIMARY KEY (Lista)
);
