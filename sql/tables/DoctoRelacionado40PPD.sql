-- The document (the credit's sale invoice) a payment of a CFDI 4.0 receipt pays, with the balances before and after it
-- (DoctoRelacionado of the payment complement 2.0), written by evdeRia.clsMantCFDI40PPD.GrabarDatosDoctoRelacionado40PPD
-- (sp_GrabarDatosDoctoRelacionado40PPD; syroLia); Credito and NumeroDeAbono name the instalment whose receipt it is.
CREATE TABLE DoctoRelacionado40PPD (
    Cliente         INT            NOT NULL,
    NumeroDePago    INT            NOT NULL,
    Credito         INT            NOT NULL,
    NumeroDeAbono   INT            NOT NULL,
    IdDocumento     VARCHAR(36)    NULL,
    Serie           VARCHAR(25)    NULL,
    Folio           VARCHAR(50)    NULL,
    MonedaDR        VARCHAR(3)     NULL,
    EquivalenciaDR  DECIMAL(18,6)  NOT NULL DEFAULT 1,
    SaldoAnterior   DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ImporteDeAbono  DECIMAL(18,6)  NOT NULL DEFAULT 0,
    SaldoInsoluto   DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ObjetoImp       VARCHAR(2)     NULL,
    KEY (Cliente, NumeroDePago),
    KEY (Credito, NumeroDeAbono)
);
