-- Sales detail (one row per line of a sale); Fecha is the line's date as text yyyy/MM/dd, today unless given. aviBorraInformacion filters its list by Fecha and deletes by Almacen, Caja, Operacion.
CREATE TABLE AVI028V02 (
    Almacen    INT          NOT NULL,
    Caja       INT          NOT NULL,
    Operacion  BIGINT       NOT NULL,
    Secuencia  INT          NOT NULL,
    Fecha      VARCHAR(10)  NOT NULL DEFAULT (DATE_FORMAT(CURDATE(), '%Y/%m/%d')),
    Producto                         VARCHAR(20)    NOT NULL DEFAULT '',
    Descripcion                      VARCHAR(100)   NOT NULL DEFAULT '',
    Cantidad                         DECIMAL(18,3)  NOT NULL DEFAULT 0,
    Unidad                           VARCHAR(20)    NOT NULL DEFAULT '',
    `Precio unitario`                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Precio unitario con impuestos`  DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de venta`               DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de venta con impuestos` DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de descuento`           DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Numero de serie`                VARCHAR(30)    NULL,
    `Impuestos retenidos`            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos trasladados`          DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de aportacion excenta`  DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Valor significativo`            INT            NOT NULL DEFAULT 0,
    `Lista de precios`               INT            NOT NULL DEFAULT 0,
    `Puntos por venta`               DECIMAL(18,2)  NOT NULL DEFAULT 0,
    -- The product's currency (its SAT code) as the register sells it (sp_GrabarVentaDetalle).
    Moneda                           CHAR(3)        NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Secuencia)
);
