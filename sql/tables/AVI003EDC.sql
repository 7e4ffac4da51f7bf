-- State of a register for one operating day: its opening (sp_AbrirCaja, aviAbrirCaja), top-ups and close
-- (sp_CerrarCaja, aviCerrarCaja); read by evdeRia.clsConsCajas.ConsultaEstadoDeLaCaja (sp_ConsultaEstadoDeLaCaja).
-- Dates and times are kept as the program sends them ('yyyy-MM-dd'; times as text, 'hh:mm:ss' or 'HH:mm:ss').
CREATE TABLE AVI003EDC (
    Almacen                      INT            NOT NULL,
    Caja                         INT            NOT NULL,
    `Fecha de operacion`         DATE           NOT NULL,
    `Hora de operacion`          CHAR(8)        NULL,
    `Efectivo al iniciar el dia` DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 1`       CHAR(8)        NULL,
    `Importe de incremento 1`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 2`       CHAR(8)        NULL,
    `Importe de incremento 2`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 3`       CHAR(8)        NULL,
    `Importe de incremento 3`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 4`       CHAR(8)        NULL,
    `Importe de incremento 4`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 5`       CHAR(8)        NULL,
    `Importe de incremento 5`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Hora de incremento 6`       CHAR(8)        NULL,
    `Importe de incremento 6`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Caja cerrada`               BOOLEAN        NOT NULL DEFAULT FALSE,
    `Fecha de cierre`            DATE           NULL,
    `Hora de cierre`             CHAR(8)        NULL,
    PRIMARY KEY (Almacen, Caja, `Fecha de operacion`)
);
