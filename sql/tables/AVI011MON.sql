-- Currency types (tipos de moneda), kept by 062_AviBancos ucTiposDeMoneda; sp_DatosPagos shows a payment's currency by Descripcion.
CREATE TABLE AVI011MON (
    `Tipo de moneda`  INT          NOT NULL,
    Descripcion       VARCHAR(60)  NOT NULL DEFAULT '',
    PRIMARY KEY (`Tipo de moneda`)
);
