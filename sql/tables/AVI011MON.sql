-- Currency types (tipos de moneda), kept by AviBancos.ucTiposDeMoneda; sp_DatosPagos shows a payment's currency by Descripcion.
CREATE TABLE AVI011MON (
    `Tipo de moneda`  INT          NOT NULL,
    Descripcion       VARCHAR(60)  NOT NULL DEFAULT '',
    `Valor de cambio compra` DOUBLE NOT NULL DEFAULT 0,
    `Valor de cambio`        DOUBLE NOT NULL DEFAULT 0,
    `Billete 1`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 2`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 3`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 4`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 5`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 6`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 7`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 8`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 9`              DOUBLE NOT NULL DEFAULT 0,
    `Billete 10`             DOUBLE NOT NULL DEFAULT 0,
    `Moneda 1`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 2`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 3`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 4`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 5`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 6`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 7`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 8`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 9`               DOUBLE NOT NULL DEFAULT 0,
    `Moneda 10`              DOUBLE NOT NULL DEFAULT 0,
    `Valor significativo`    BOOLEAN NOT NULL DEFAULT 0,
    Usuario                  VARCHAR(15) NULL,
    `Fecha de actualizacion` DATE NULL,
    -- clsFactura: SAT c_Moneda of the currency (sp_DatosMonedaExtranjeraDePago).
    Clave                    CHAR(3)      NULL,
    PRIMARY KEY (`Tipo de moneda`)
);
-- The national currency, which sales, prices and invoices use from the start.
INSERT INTO AVI011MON (`Tipo de moneda`, Descripcion, `Valor de cambio compra`, `Valor de cambio`, Clave) VALUES (1, 'PESO', 1, 1, 'MXN');
