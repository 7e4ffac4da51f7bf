-- Quotations detail (one row per line of a quotation, AVI028C01); Fecha is the line's date as text yyyy/MM/dd, today
-- unless given, as in the sales detail AVI028V02. Columns after the parameters of evdeRia.clsMantCotizaciones'
-- sp_GrabarCotizacionDetalle (clsVentas.ucCotizador); clsBuscarCotizacion filters its search by Fecha.
CREATE TABLE AVI028C02 (
    Almacen                              INT            NOT NULL,
    Operacion                            BIGINT         NOT NULL,
    Secuencia                            INT            NOT NULL,
    Fecha                                VARCHAR(10)    NOT NULL DEFAULT (DATE_FORMAT(CURDATE(), '%Y/%m/%d')),
    Producto                             VARCHAR(50)    NOT NULL DEFAULT '',
    ClaveProdServ                        VARCHAR(8)     NULL,
    Descripcion                          VARCHAR(1000)  NOT NULL DEFAULT '',
    Cantidad                             DECIMAL(18,3)  NOT NULL DEFAULT 0,
    Unidad                               VARCHAR(50)    NULL,
    ClaveUnidad                          VARCHAR(5)     NULL,
    TipoDeMoneda                         VARCHAR(3)     NULL,
    `Precio unitario`                    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Precio unitario con impuestos`      DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos retenidos`                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos trasladados`              DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de descuento`               DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de aportacion excenta`      DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de cotizacion`              DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de cotizacion con impuestos` DECIMAL(18,2) NOT NULL DEFAULT 0,
    `Porcentaje de descuento`            DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Lista de precios`                   INT            NOT NULL DEFAULT 0,
    `Valor significativo`                BOOLEAN        NOT NULL DEFAULT 0,
    `Numero de serie`                    BOOLEAN        NULL,
    `Valor en puntos`                    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen, Operacion, Secuencia)
);
