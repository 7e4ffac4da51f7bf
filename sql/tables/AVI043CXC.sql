-- Receivables (accounts receivable) raised by a sale. aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI043CXC (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    -- brariLia.ucCuentasPorCobrar lists a customer's credits (sp_ConsultaCuentasPorCobrar): the credit, its number among
    -- the customer's, the purchase order, how many instalments every how long (AVI014PDT) from which date, and the total.
    Credito               INT           NOT NULL AUTO_INCREMENT,
    CreditoCliente        INT           NOT NULL DEFAULT 1,
    Cliente               INT           NOT NULL DEFAULT 0,
    `Orden de compra`     VARCHAR(10)   NULL,
    `Cantidad de abonos`  INT           NOT NULL DEFAULT 1,
    `Periodo de tiempo`   INT           NULL,
    `A partir de`         VARCHAR(10)   NULL,
    `Total a cobrar`      DECIMAL(18,2) NOT NULL DEFAULT 0,
    KEY (Almacen, Caja, Operacion),
    UNIQUE KEY (Credito)
);
