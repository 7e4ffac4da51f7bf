-- The payments (Pago nodes of the complement Pagos 1.0) of a customer's CFDI 3.3 payment receipts, numbered per customer
-- (sp_GrabarDatosComplementoPago33PPD, clsFactura.clsFactura33PPD); their documents are in DoctoRelacionado33PPD.
CREATE TABLE Pago33PPD (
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
    NomBancoOrdExt            VARCHAR(3)     NULL,
    CtaOrdenante              VARCHAR(50)    NULL,
    RfcEmisorCtaBen           VARCHAR(15)    NULL,
    CtaBeneficiario           VARCHAR(50)    NULL,
    TipoCadenaPago            VARCHAR(10)    NULL,
    CertPago                  VARCHAR(1000)  NULL,
    CadPago                   VARCHAR(1000)  NULL,
    SelloPago                 VARCHAR(1000)  NULL,
    PRIMARY KEY (Cliente, NumeroDePago)
);
