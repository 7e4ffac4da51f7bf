-- The taxes of a product in a price list (producto, lista de precios, impuestos): R retenido / T trasladado, the SAT
-- tax code (ClaveImpuesto) and name, the key of its SAT rate (Porcentaje), the rate in percent (Tasa) and the amount
-- (a transfer in "Impuesto calculado", a retention in "Impuesto fijo"). Written by clsCapturarPrecios
-- (sp_RegrabarImpuestosPorLDP); a sale takes a product's taxes from it.
CREATE TABLE AVI010PLI (
    Producto              VARCHAR(50)    NOT NULL,
    Lista                 INT            NOT NULL,
    Secuencia             INT            NOT NULL,
    `Tipo de impuesto`    CHAR(1)        NOT NULL,
    ClaveImpuesto         CHAR(3)        NOT NULL DEFAULT '',
    Impuesto              VARCHAR(50)    NOT NULL DEFAULT '',
    Porcentaje            INT            NOT NULL DEFAULT 0,
    Tasa                  DOUBLE         NOT NULL DEFAULT 0,
    `Impuesto calculado`  DOUBLE         NOT NULL DEFAULT 0,
    `Impuesto fijo`       DOUBLE         NOT NULL DEFAULT 0,
    PRIMARY KEY (Producto, Lista, `Tipo de impuesto`, Secuencia)
);
