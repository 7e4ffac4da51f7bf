-- Bank accounts (cuentas financieras) of a customer: brireBex.frmAgregarCuentasFinancieras adds them, ucClientes lists
-- and deletes them (evdeRia.clsMantClientes: sp_GrabarCuentaFinanciera, sp_ConsultaCuentasFinancieras, sp_BorrarCuentaFinanciera).
CREATE TABLE AVI023CFI (
    Registro  INT          NOT NULL AUTO_INCREMENT,
    Cliente   INT          NOT NULL,
    Banco     VARCHAR(3)   NOT NULL,
    RFC       VARCHAR(13)  NULL,
    Cuenta    VARCHAR(50)  NOT NULL,
    PRIMARY KEY (Registro),
    KEY (Cliente)
);
