-- Collections (payments received) on a sale. aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI044COB (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    -- brariLia: the instalments (abonos) of a credit of AVI043CXC, each due on its Fecha de cobro for its Importe del cobro,
    -- and what was paid on it, when, and on which invoice (sp_ConsultaPagosXCredito); their payments make the credit's Total cobrado.
    Credito               INT           NOT NULL DEFAULT 0,
    NumeroDeAbono         INT           NOT NULL DEFAULT 0,
    `Fecha de cobro`      VARCHAR(10)   NULL,
    `Importe del cobro`   DECIMAL(18,2) NOT NULL DEFAULT 0,
    `Fecha de abono`      VARCHAR(10)   NULL,
    `Hora de abono`       VARCHAR(8)    NULL,
    `Importe de abono`    DECIMAL(18,2) NOT NULL DEFAULT 0,
    `Letra de factura`    VARCHAR(25)   NULL,
    Factura               INT           NULL,
    -- syroLia.ucCXCDiaria collects an instalment: who recorded it and when (sp_RegrabarCobroPorAbonoAlCredito), and the
    -- credit's balance before it (sp_ActualizaSaldoAnteriorEnCadaCobro), the ImpSaldoAnt of its CFDI payment complement.
    Usuario                   VARCHAR(15)   NULL,
    `Fecha de actualizacion`  DATE          NULL,
    `Saldo anterior`          DECIMAL(18,2) NOT NULL DEFAULT 0,
    KEY (Almacen, Caja, Operacion),
    KEY (Credito, NumeroDeAbono)
);
