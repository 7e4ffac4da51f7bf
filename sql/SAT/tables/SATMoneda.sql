-- SAT currencies (c_Moneda) with their decimals and allowed variation percent; sp_TiposDeMonedaPorDescripcionSAT
-- adds them to the store's currency types (AVI011MON.Clave). Some rows of the public catalogue.
CREATE TABLE SATMoneda (
    Moneda               CHAR(3)       NOT NULL,
    Descripcion          VARCHAR(100)  NOT NULL,
    Decimales            INT           NOT NULL DEFAULT 2,
    PorcentajeVariacion  DOUBLE        NOT NULL DEFAULT 0,
    PRIMARY KEY (Moneda)
);
INSERT INTO SATMoneda (Moneda, Descripcion, Decimales, PorcentajeVariacion) VALUES
    ('MXN', 'Peso Mexicano', 2, 500), ('USD', 'Dolar americano', 2, 500), ('EUR', 'Euro', 2, 500), ('XXX', 'Los códigos asignados para las transacciones en que intervenga ninguna moneda', 0, 500);
