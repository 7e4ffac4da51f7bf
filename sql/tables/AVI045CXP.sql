-- Supplier bills (cuentas por pagar): one row per purchase account of a supplier, a note or an invoice with its totals;
-- dates are text yyyy-MM-dd. aviRptDeCompras lists them (sp_RDCComprasXFecha, sp_RDCComprasXProveedor); jalsaRa is to keep them
-- (sp_ActualizarCuentasPorPagar, sp_ObtenerInformacionCXPDatosGenerales, not written yet) under these column names.
-- Its payment plan is AVI045CDP.
CREATE TABLE AVI045CXP (
    Proveedor                 INT            NOT NULL,
    Cuenta                    INT            NOT NULL,
    Almacen                   INT            NULL,
    Fecha                     VARCHAR(10)    NULL,
    `Orden de compra`         INT            NULL,
    Nota                      INT            NULL,
    `Letra de factura`        VARCHAR(10)    NULL,
    Factura                   INT            NULL,
    `Fecha de factura`        VARCHAR(10)    NULL,
    `Sub total`               DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de descuento`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos trasladados`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos retenidos`     DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe excento`         DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total a pagar`           DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Anticipo                  DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Usuario                   VARCHAR(15)    NULL,
    `Fecha de actualizacion`  DATE           NULL,
    PRIMARY KEY (Proveedor, Cuenta)
);
-- jalsaRa.ucCapturaDeProductos: the payment plan of the account (sp_ActualizarCuentasPorPagar keeps it,
-- sp_ObtenerInformacionCXPDatosGenerales hands it back). An account opened by sp_CrearRegistroCuentasPorPagar has
-- no Fecha until its capture is saved.
ALTER TABLE AVI045CXP ADD COLUMN IF NOT EXISTS `Cantidad de pagos` INT NOT NULL DEFAULT 1;
ALTER TABLE AVI045CXP ADD COLUMN IF NOT EXISTS `Periodo de tiempo` INT NULL;
ALTER TABLE AVI045CXP ADD COLUMN IF NOT EXISTS `A partir de` VARCHAR(10) NULL;
-- jalsaRa.ucCuentasPorPagar: 1 when the account was cancelled (sp_CancelarReactivarCuentaCXP), 0 while it stands.
ALTER TABLE AVI045CXP ADD COLUMN IF NOT EXISTS Estatus INT NOT NULL DEFAULT 0;
