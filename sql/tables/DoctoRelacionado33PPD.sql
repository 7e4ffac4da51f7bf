-- The document (the sale's CFDI 3.3 invoice) a payment of a CFDI 3.3 payment receipt pays (sp_GrabarDatosDoctoRelacionado33PPD,
-- clsFactura.clsFactura33PPD), by the customer's payment number and by the instalment (Credito, NumeroDeAbono) of the receipt.
CREATE TABLE DoctoRelacionado33PPD (
    Cliente         INT            NOT NULL,
    NumeroDePago    INT            NOT NULL,
    Credito         INT            NOT NULL,
    NumeroDeAbono   INT            NOT NULL,
    IdDocumento     VARCHAR(36)    NULL,
    Serie           VARCHAR(25)    NULL,
    Folio           VARCHAR(50)    NULL,
    MonedaDR        VARCHAR(3)     NULL,
    TipoDeCambioDR  DECIMAL(18,6)  NOT NULL DEFAULT 1,
    MetodoDePagoDR  VARCHAR(3)     NULL,
    SaldoAnterior   DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ImporteDeAbono  DECIMAL(18,6)  NOT NULL DEFAULT 0,
    SaldoInsoluto   DECIMAL(18,6)  NOT NULL DEFAULT 0,
    KEY (Cliente, NumeroDePago),
    KEY (Credito, NumeroDeAbono)
);
