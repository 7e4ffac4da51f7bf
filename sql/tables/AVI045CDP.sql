-- Payment calendar of an account payable (calendario de pagos a proveedores): one row per scheduled payment of a supplier's
-- account, and how it was paid. jalsaRa writes it (sp_RegrabarCalendarioDePagosParaProveedor), fendaRex reads it
-- (sp_ConsultaPagosXCuenta), clsCapturarPagoCXP records a payment (sp_RegrabarPagoRealizado).
CREATE TABLE AVI045CDP (
    Proveedor                 INT            NOT NULL,
    Cuenta                    INT            NOT NULL,
    `Numero de pago`          INT            NOT NULL,
    `Fecha programada`        VARCHAR(10)    NULL,
    `Importe programado`      DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Forma de pago`           INT            NULL,
    Banco                     INT            NULL,
    `Numero de operacion`     VARCHAR(50)    NULL,
    `Importe de abono`        DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Fecha de abono`          VARCHAR(10)    NULL,
    `Hora de abono`           VARCHAR(8)     NULL,
    Observaciones             VARCHAR(254)   NULL,
    Usuario                   VARCHAR(15)    NULL,
    `Fecha de actualizacion`  DATE           NULL,
    PRIMARY KEY (Proveedor, Cuenta, `Numero de pago`)
);
