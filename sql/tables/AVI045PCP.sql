-- Products of a supplier's account payable (productos de la cuenta por pagar), one row per line of the note or
-- invoice, numbered by Secuencia from 1: the supplier's code and the local product it was matched with, and how
-- the purchase affected stock (Metodo de impacto 0 none, 1 added, 2 stock set to the quantity). jalsaRa
-- ucCapturaDeProductos writes it (sp_ActualizarDetalleCXP) and shows it (sp_ObtenerInformacionDeProductosCXP).
CREATE TABLE AVI045PCP (
    Proveedor                        INT            NOT NULL,
    Cuenta                           INT            NOT NULL,
    Secuencia                        INT            NOT NULL,
    Producto                         VARCHAR(50)    NULL,
    Descripcion                      VARCHAR(254)   NULL,
    `Producto local`                 VARCHAR(50)    NULL,
    Cantidad                         DECIMAL(18,4)  NOT NULL DEFAULT 0,
    Unidad                           VARCHAR(255)   NULL,
    ClaveProdServ                    VARCHAR(8)     NULL,
    ClaveUnidad                      VARCHAR(5)     NULL,
    `Precio unitario`                DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Precio unitario con impuestos`  DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Impuestos retenidos`            DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Impuestos trasladados`          DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de descuento`           DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Importe de aportacion excenta`  DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Numero de serie`                VARCHAR(50)    NULL,
    `Cantidad recibida`              DECIMAL(18,4)  NOT NULL DEFAULT 0,
    Estado                           BOOLEAN        NOT NULL DEFAULT 1,
    Recibido                         BOOLEAN        NOT NULL DEFAULT 0,
    Fecha                            VARCHAR(10)    NULL,
    `Metodo de impacto`              INT            NOT NULL DEFAULT 0,
    PRIMARY KEY (Proveedor, Cuenta, Secuencia)
);
