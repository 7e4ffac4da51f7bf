-- Taxes of the lines of a supplier's invoice (impuestos de la cuenta por pagar), as its CFDI carries them: kind
-- (T trasladado, R retenido), the line's Secuencia, SAT tax code, rate (0.160000), amount, base and factor.
-- jalsaRa.ucCapturaDeProductos writes them (sp_RegistrarImpuestoCXP) and reads them back
-- (sp_ObtenerInformacionDeImpuestosPorCuentaCXP).
CREATE TABLE AVI045ICP (
    Proveedor           INT            NOT NULL,
    Cuenta              INT            NOT NULL,
    `Tipo de impuesto`  CHAR(1)        NOT NULL,
    Secuencia           INT            NOT NULL,
    Registro            INT            NOT NULL,
    Impuesto            VARCHAR(50)    NOT NULL,
    Tasa                DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe             DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Base                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    TipoFactor          VARCHAR(10)    NULL,
    ClaveImpuesto       VARCHAR(3)     NULL,
    Porcentaje          INT            NOT NULL DEFAULT 0,
    PRIMARY KEY (Proveedor, Cuenta, `Tipo de impuesto`, Secuencia, Registro)
);
