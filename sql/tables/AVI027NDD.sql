-- The lines of a credit note of AVI027NDC, numbered by Consecutivo, each pointing at the sale line it returns (Almacen, Caja,
-- Operacion, Secuencia): what evdeRia.clsMantNotasDeCredito.GrabarDetalleNotaDeCredito saves (aviNotaDeCredito).
CREATE TABLE AVI027NDD (
    `Nota de credito`  INT            NOT NULL,
    Consecutivo        INT            NOT NULL,
    Almacen            INT            NULL,
    Caja               INT            NULL,
    Operacion          BIGINT         NULL,
    Secuencia          INT            NULL,
    Cantidad           DECIMAL(18,3)  NOT NULL DEFAULT 0,
    Unidad             VARCHAR(50)    NULL,
    NoIdentificacion   VARCHAR(256)   NULL,
    Descripcion        VARCHAR(100)   NOT NULL DEFAULT '',
    Importe            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    FormaDePago        VARCHAR(2)     NULL,
    ClaveProdServ      VARCHAR(8)     NULL,
    ClaveUnidad        VARCHAR(5)     NULL,
    Descuento          DECIMAL(18,2)  NOT NULL DEFAULT 0,
    ObjetoImp          VARCHAR(2)     NULL,
    UUID               VARCHAR(36)    NULL,
    PVNDC              DECIMAL(18,6)  NOT NULL DEFAULT 0,
    PRIMARY KEY (`Nota de credito`, Consecutivo)
);
