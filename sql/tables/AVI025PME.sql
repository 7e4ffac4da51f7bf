-- The foreign-currency lines of a payment, one per line of clsCapturarPago's payment dialog (sp_GrabarPagoMonedaExtranjera for a sale,
-- sp_GrabarPagoPorAbonoME for an instalment, numbered by Secuencia): the currency, the amount in it, its rate and its value in
-- pesos. The payment (AVI025PAG) holds the pesos of them all in "Importe en moneda extranjera"; the invoice and the payment
-- receipt read the lines (sp_DatosMonedaExtranjeraDePago, ...40PPD). They go with the payment.
CREATE TABLE AVI025PME (
    Almacen             INT            NOT NULL,
    Caja                INT            NOT NULL,
    Operacion           BIGINT         NOT NULL,
    Consecutivo         INT            NOT NULL,
    Secuencia           INT            NOT NULL,
    `Tipo de moneda`    INT            NULL,
    Importe             DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Valor de cambio`   DECIMAL(18,4)  NOT NULL DEFAULT 0,
    ValorMXN            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia),
    FOREIGN KEY (Almacen, Caja, Operacion, Consecutivo) REFERENCES AVI025PAG (Almacen, Caja, Operacion, Consecutivo) ON DELETE CASCADE
);
