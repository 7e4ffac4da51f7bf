-- Cash vouchers (vales de caja) a register pays out: aviValeDeCaja keeps them (evdeRia.clsMantValesDeCaja: sp_GrabarValeDeCaja,
-- sp_DatosValeDeCaja, sp_CancelarValeDeCaja sets Activo off); aviRptCorteDeCaja's closing report takes the active ones of the day out of the cash.
CREATE TABLE AVI003VDC (
    Almacen               INT            NOT NULL,
    Caja                  INT            NOT NULL,
    `Vale de caja`        INT            NOT NULL,
    `Nombre del cliente`  VARCHAR(60)    NOT NULL DEFAULT '',
    Concepto              VARCHAR(100)   NOT NULL DEFAULT '',
    Valor                 DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Fecha                 VARCHAR(10)    NULL,
    Hora                  VARCHAR(8)     NULL,
    Usuario               VARCHAR(20)    NULL,
    Activo                BOOLEAN        NOT NULL DEFAULT 1,
    PRIMARY KEY (Almacen, Caja, `Vale de caja`)
);
