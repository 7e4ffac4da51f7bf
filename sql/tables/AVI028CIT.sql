-- Taxes withheld (R) and transferred (T) by line of a quotation (AVI028C02): name, rate, SAT key and rate key, the amount
-- they are taken on and the tax amount. clsVentas.ucCotizador writes them (sp_GrabarCotizacionDetalleImpuestosPorProducto)
-- and reads them back with the quotation (sp_DatosCotizacionImpuestos); a quotation made a sale takes them along.
CREATE TABLE AVI028CIT (
    Almacen             INT            NOT NULL,
    Operacion           BIGINT         NOT NULL,
    Secuencia           INT            NOT NULL,
    `Tipo de impuesto`  CHAR(1)        NOT NULL,
    Impuesto            VARCHAR(50)    NOT NULL DEFAULT '',
    Tasa                DECIMAL(18,4)  NOT NULL DEFAULT 0,
    ClaveImpuesto       VARCHAR(3)     NOT NULL DEFAULT '',
    Porcentaje          INT            NOT NULL DEFAULT 0,
    Base                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Importe             DECIMAL(18,2)  NOT NULL DEFAULT 0,
    KEY (Almacen, Operacion, Secuencia)
);
