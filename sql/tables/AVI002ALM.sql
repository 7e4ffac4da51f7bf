-- Stores (almacenes): read by evdeRia.clsMantAlmacenes.ConsultaDatosAlmacen (sp_DatosAlmacen); 042's finder lists it by Nombre.
CREATE TABLE AVI002ALM (
    Almacen                  INT          NOT NULL,
    Nombre                   VARCHAR(60)  NULL,
    -- Read by 049_brireBex ucClientes.InicializarControl: where log files go, and whether customers earn points.
    `Ruta de utilerias`          VARCHAR(254) NULL,
    `Manejar sistema de puntos`  BOOLEAN      NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen)
);
