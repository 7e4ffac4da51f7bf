-- The CFDIs a CFDI 4.0 of a sale relates to (SAT c_TipoRelacion, UUID), written by evdeRia.clsMantCFDI40.GrabarUUIDRelacionados40
-- (sp_GrabarUUIDRelacionados40, clsFactura).
CREATE TABLE UUIDRelacionado40 (
    Almacen         INT          NOT NULL,
    Caja            INT          NOT NULL,
    Operacion       BIGINT       NOT NULL,
    Consecutivo     INT          NOT NULL,
    Secuencia       INT          NOT NULL,
    TipoDeRelacion  VARCHAR(2)   NOT NULL,
    UUID            VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo, Secuencia)
);
