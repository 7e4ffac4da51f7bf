-- Payments of a sale (Consecutivo 0 is the payment made at the register). aviBorraInformacion lists and deletes them by Almacen, Caja, Operacion.
CREATE TABLE AVI025PAG (
    Almacen             INT            NOT NULL,
    Caja                INT            NOT NULL,
    Operacion           BIGINT         NOT NULL,
    Consecutivo         INT            NOT NULL,
    `Total a pagar`     DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total pagado`      DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Cambio entregado`  DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Fecha programada`                 VARCHAR(10)    NULL,
    Importe                            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe en vales`                 DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe en moneda extranjera`     DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Tipo de moneda`                   INT            NULL,
    `Valor de cambio venta`            DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Valor de cambio`                  DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Importe en documentos`            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe en documentos internos`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    -- When a payment was taken, as sp_GrabarPago / sp_RegrabarPago / sp_GrabarPagoPorAbonoAlCredito receive it ('yyyy-MM-dd',
    -- 'HH:mm:ss'); aviRptCorteDeCaja's closing report counts the payments on credits (Consecutivo above 0) by it.
    `Fecha del pago`                   VARCHAR(10)    NULL,
    `Hora del pago`                    VARCHAR(8)     NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
