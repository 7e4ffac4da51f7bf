-- Credit notes (notas de credito): the header that evdeRia.clsMantNotasDeCredito.GrabarDatosNotaDeCredito saves (aviNotaDeCredito),
-- the sale it comes from when there is one, whether it was cancelled, and where it was applied (sp_AplicarNotaDeCredito: a
-- sale, or 0s when aviNotaDeCredito pays it out as a cash voucher); aviNotaDeCredito finds it through clsBuscar's finder by Descripcion.
-- Its lines are in AVI027NDD; clsImprimirNotaDeCredito prints both (sp_DatosNotaDeCredito).
CREATE TABLE AVI027NDC (
    `Nota de credito`    INT            NOT NULL AUTO_INCREMENT,
    Descripcion          VARCHAR(100)   NOT NULL DEFAULT '',
    `Almacen origen`     INT            NULL,
    `Caja origen`        INT            NULL,
    `Operacion origen`   BIGINT         NULL,
    Cliente              INT            NOT NULL DEFAULT 0,
    Fecha                VARCHAR(10)    NULL,
    Hora                 VARCHAR(8)     NULL,
    Valor                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    `Nota por sobrante`  INT            NOT NULL DEFAULT 0,
    `Nota cancelada`     BOOLEAN        NOT NULL DEFAULT 0,
    `Nota aplicada`      BOOLEAN        NOT NULL DEFAULT 0,
    `Almacen de aplicacion`    INT      NULL,
    `Caja de aplicacion`       INT      NULL,
    `Operacion de aplicacion`  BIGINT   NULL,
    PRIMARY KEY (`Nota de credito`)
);
