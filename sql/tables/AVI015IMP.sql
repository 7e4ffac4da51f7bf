-- Taxes (impuestos): R retenido / T trasladado, name, description, percentage; kept by elneTor (ucImpuestos)
-- through evdeRia.clsMantImpuestos; clsBuscar's finder lists it by Impuesto with key Llave.
CREATE TABLE AVI015IMP (
    Llave                    INT          NOT NULL AUTO_INCREMENT,
    `Tipo de impuesto`       CHAR(1)      NOT NULL,
    Impuesto                 VARCHAR(50)  NOT NULL,
    Descripcion              VARCHAR(50)  NULL,
    Porcentaje               DOUBLE       NOT NULL DEFAULT 0,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    -- clsFactura: SAT c_Impuesto (001 ISR, 002 IVA, 003 IEPS) and c_TipoFactor of the tax, as its invoices carry them.
    ClaveImpuesto            CHAR(3)      NULL,
    TipoFactor               VARCHAR(6)   NOT NULL DEFAULT 'Tasa',
    PRIMARY KEY (Llave)
);
