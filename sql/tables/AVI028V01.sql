-- Sales header (one row per operation of a warehouse and register); dates are text yyyy/MM/dd. 029_aviBorraInformacion lists and deletes it by Almacen, Caja, Operacion.
CREATE TABLE AVI028V01 (
    Almacen              INT          NOT NULL,
    Caja                 INT          NOT NULL,
    Operacion            BIGINT       NOT NULL,
    `Fecha de venta`     VARCHAR(10)  NULL,
    `Hora de venta`      VARCHAR(8)   NULL,
    `Venta a credito`    BOOLEAN      NOT NULL DEFAULT 0,
    `Numero de Factura`  BIGINT       NOT NULL DEFAULT 0,
    Cliente                          INT            NULL,
    `Sub Cliente`                    INT            NOT NULL DEFAULT 0,
    Vendedor                         INT            NULL,
    `Global de importe de venta`     DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Global importe de descuento`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total de impuestos retenidos`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total de impuestos trasladados` DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Global de aportacion excenta`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    PRIMARY KEY (Almacen, Caja, Operacion)
);
