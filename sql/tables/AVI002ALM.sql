-- Stores (almacenes): read by evdeRia.clsMantAlmacenes.ConsultaDatosAlmacen (sp_DatosAlmacen); 042's finder lists it by Nombre.
CREATE TABLE AVI002ALM (
    Almacen                  INT          NOT NULL,
    Nombre                   VARCHAR(60)  NULL,
    PRIMARY KEY (Almacen)
);
