-- CFDIs that an invoice of a sale relates to (SAT c_TipoRelacion and UUID), written by evdeRia.clsMantOpCaja.UUIDsRelacionados
-- (sp_UUIDsRelacionados) and read for the invoice by sp_DatosUUIDRelacionados (clsFactura); Alm, Cja, Ope name the related sale.
CREATE TABLE AVI028UUID (
    Almacen         INT          NOT NULL,
    Caja            INT          NOT NULL,
    Operacion       BIGINT       NOT NULL,
    Consecutivo     INT          NOT NULL DEFAULT 0,
    TipoDeRelacion  CHAR(2)      NOT NULL,
    Alm             INT          NULL,
    Cja             INT          NULL,
    Ope             BIGINT       NULL,
    UUID            VARCHAR(50)  NOT NULL,
    KEY (Almacen, Caja, Operacion)
);
