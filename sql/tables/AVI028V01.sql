-- Sales header (one row per operation of a warehouse and register); dates are text yyyy/MM/dd. aviBorraInformacion lists and deletes it by Almacen, Caja, Operacion.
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
    -- clsFactura: the invoice of the sale (folio above, series, date, CFDI version; sp_RegrabarVentaFacturada) and the CFDI 4.0
    -- header data it takes from the sale (SAT c_Exportacion; Periodicidad, Meses, Año of a global invoice).
    `Letra de factura`               VARCHAR(25)    NULL,
    `Fecha de factura`               VARCHAR(10)    NULL,
    `Version de factura`             VARCHAR(3)     NULL,
    `Condiciones de pago`            VARCHAR(100)   NULL,
    Exportacion                      CHAR(2)        NOT NULL DEFAULT '01',
    Periodicidad                     CHAR(2)        NULL,
    Meses                            CHAR(2)        NULL,
    `Año`                            CHAR(4)        NULL,
    -- aviCancTickets cancels and restores a sale (sp_CancelarDescancelarVenta, Movimiento 1/0); aviRptCorteDeCaja's closing report
    -- lists the cancelled ones apart (sp_CDCTicketsCancelados) and leaves them out of its totals.
    `Venta cancelada`                BOOLEAN        NOT NULL DEFAULT 0,
    -- Who cancelled or restored the sale last, and when (sp_CancelarDescancelarVenta).
    Usuario                          VARCHAR(15)    NULL,
    `Fecha de actualizacion`         DATE           NULL,
    -- clsVentas.ucCaja: the seller's commission, the credit terms (down payment, number of payments) and the remarks
    -- printed on the invoice (sp_RegrabarVendedorDeVenta, sp_RegrabarClienteDeVenta, sp_RegrabarObservacionesVenta).
    `Porcentaje de comision`         DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Importe de anticipo`            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Numero de pagos`                INT            NOT NULL DEFAULT 0,
    Observaciones                    VARCHAR(254)   NULL,
    PRIMARY KEY (Almacen, Caja, Operacion)
);
