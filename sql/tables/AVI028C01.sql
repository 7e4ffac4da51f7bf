-- Quotations header (cotizaciones; one row per operation of a warehouse); dates are text yyyy/MM/dd, as in the sales
-- header AVI028V01. clsVentas.ucCotizador keeps them through evdeRia.clsMantCotizaciones (sp_GrabarCotizacion gives
-- the number; sp_RegrabarClienteDeCotizacion, sp_RegrabarVendedorDeCotizacion, sp_RegrabarObservacionesCotizacion);
-- clsBuscarCotizacion searches them through the view sp_CotizacionesYCotizacionesDetalleDatosCompletos.
CREATE TABLE AVI028C01 (
    Almacen                          INT            NOT NULL,
    Operacion                        BIGINT         NOT NULL,
    `Fecha de cotizacion`            VARCHAR(10)    NOT NULL DEFAULT (DATE_FORMAT(CURDATE(), '%Y/%m/%d')),
    `Hora de cotizacion`             VARCHAR(8)     NOT NULL DEFAULT (DATE_FORMAT(CURTIME(), '%H:%i:%s')),
    Cliente                          INT            NULL,
    `Sub Cliente`                    INT            NOT NULL DEFAULT 0,
    Vendedor                         INT            NULL,
    `Porcentaje de comision`         DECIMAL(18,4)  NOT NULL DEFAULT 0,
    `Global de importe de cotizacion` DECIMAL(18,2) NOT NULL DEFAULT 0,
    `Global importe de descuento`    DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total de impuestos retenidos`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Total de impuestos trasladados` DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Global de aportacion excenta`   DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Observaciones                    VARCHAR(254)   NULL,
    `Operacion cancelada`            BOOLEAN        NOT NULL DEFAULT 0,
    Usuario                          VARCHAR(15)    NULL,
    PRIMARY KEY (Almacen, Operacion)
);
