-- SAT rates or quotas of taxes (c_TasaOCuota), numbered by Llave: fixed or range, lowest and highest value in percent,
-- the tax code (001 ISR, 002 IVA, 003 IEPS) and name, factor, whether it applies to transfers and/or retentions, and
-- local or federal. sp_ConsultaDatosImpuestos lists them for the price capture (clsCapturarPrecios) and product capture (jalsaRa) grids.
CREATE TABLE SATTasaOCuota (
    Llave              INT          NOT NULL,
    `Rango o fijo`     VARCHAR(5)   NOT NULL,
    `Valor minimo`     DOUBLE       NOT NULL DEFAULT 0,
    `Valor maximo`     DOUBLE       NOT NULL DEFAULT 0,
    Impuesto           CHAR(3)      NOT NULL,
    Nombre             VARCHAR(10)  NOT NULL,
    Factor             VARCHAR(5)   NOT NULL,
    Traslado           BOOLEAN      NOT NULL DEFAULT 0,
    Retencion          BOOLEAN      NOT NULL DEFAULT 0,
    `Local o federal`  VARCHAR(7)   NOT NULL DEFAULT 'Federal',
    PRIMARY KEY (Llave)
);
INSERT INTO SATTasaOCuota (Llave, `Rango o fijo`, `Valor minimo`, `Valor maximo`, Impuesto, Nombre, Factor, Traslado, Retencion) VALUES
    (1, 'Fijo',  0, 16,   '002', 'IVA',  'Tasa', 1, 0),
    (2, 'Fijo',  0, 8,    '002', 'IVA',  'Tasa', 1, 0),
    (3, 'Fijo',  0, 0,    '002', 'IVA',  'Tasa', 1, 0),
    (4, 'Rango', 0, 16,   '002', 'IVA',  'Tasa', 0, 1),
    (5, 'Rango', 0, 35,   '001', 'ISR',  'Tasa', 0, 1),
    (6, 'Fijo',  0, 8,    '003', 'IEPS', 'Tasa', 1, 1),
    (7, 'Fijo',  0, 26.5, '003', 'IEPS', 'Tasa', 1, 1),
    (8, 'Fijo',  0, 53,   '003', 'IEPS', 'Tasa', 1, 1);
