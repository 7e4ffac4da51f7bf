-- The payments (Pago nodes of the payment complement 2.0) of a customer's CFDI 4.0 receipts, numbered per customer
-- (NumeroDePago), written by evdeRia.clsMantCFDI40PPD.GrabarDatosComplementoPago40PPD (sp_GrabarDatosComplementoPago40PPD;
-- syroLia); the documents each pays are in DoctoRelacionado40PPD and its taxes in ImpuestoPago40PPD.
CREATE TABLE Pago40PPD (
    Cliente                   INT            NOT NULL,
    NumeroDePago              INT            NOT NULL,
    FechaDelPago              VARCHAR(10)    NULL,
    HoraDelPago               VARCHAR(8)     NULL,
    FormaDePagoP              VARCHAR(2)     NULL,
    MonedaP                   VARCHAR(3)     NULL,
    TipoDeCambioP             DECIMAL(18,6)  NOT NULL DEFAULT 1,
    Monto                     DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Documento                 VARCHAR(50)    NULL,
    RfcEmisorCuentaOrdenante  VARCHAR(15)    NULL,
    Institucion               VARCHAR(3)     NULL,
    NomBancoOrdExt            VARCHAR(300)   NULL,
    CtaOrdenante              VARCHAR(50)    NULL,
    RfcEmisorCtaBen           VARCHAR(15)    NULL,
    CtaBeneficiario           VARCHAR(50)    NULL,
    TipoCadenaPago            VARCHAR(10)    NULL,
    CertPago                  VARCHAR(1000)  NULL,
    CadPago                   VARCHAR(1000)  NULL,
    SelloPago                 VARCHAR(1000)  NULL,
    PRIMARY KEY (Cliente, NumeroDePago)
);
