-- Bank accounts (cuentas financieras) of a store: norraNix.frmAgregarCuentasFinancieras adds them, ucAlmacen lists and
-- deletes them (evdeRia.clsMantAlmacenes: sp_GrabarAlmacenCuentaFinanciera, sp_ConsultaAlmacenCuentasFinancieras,
-- sp_BorrarAlmacenCuentaFinanciera).
CREATE TABLE AVI002CFI (
    Registro  INT          NOT NULL AUTO_INCREMENT,
    Almacen   INT          NOT NULL,
    Banco     VARCHAR(3)   NOT NULL,
    RFC       VARCHAR(13)  NULL,
    Cuenta    VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Registro),
    KEY (Almacen)
);
