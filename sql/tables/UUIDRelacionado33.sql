-- The CFDIs a CFDI 3.3 of a sale relates to (SAT c_TipoRelacion, UUID), written by evdeRia.clsMantCFDI33.GrabarUUIDRelacionados33
-- (sp_GrabarUUIDRelacionados33, clsFactura.clsFactura33).
CREATE TABLE UUIDRelacionado33 (
    Almacen         INT          NOT NULL,
    Caja            INT          NOT NULL,
    Operacion       BIGINT       NOT NULL,
    Consecutivo     INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeRelacion  VARCHAR(2)   NOT NULL,
    UUID            VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia)
);
