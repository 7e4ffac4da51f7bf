-- Product presentations (presentaciones), kept by aviPresentaciones through evdeRia.clsMantPresentaciones;
-- clsBuscar's finder lists it by Descripcion.
CREATE TABLE AVI009PRE (
    Presentacion                                INT          NOT NULL AUTO_INCREMENT,
    Descripcion                                 VARCHAR(60)  NOT NULL,
    `Permite fracciones`                        BOOLEAN      NOT NULL DEFAULT 0,
    `Permitir cambiar cantidad de producto`     BOOLEAN      NOT NULL DEFAULT 0,
    `Permitir cambiar importe del producto`     BOOLEAN      NOT NULL DEFAULT 0,
    `Permitir cambiar descripcion del producto` BOOLEAN      NOT NULL DEFAULT 0,
    Usuario                                     VARCHAR(15)  NULL,
    `Fecha de actualizacion`                    DATE         NULL,
    PRIMARY KEY (Presentacion)
);
