-- Documents handed in as payment of a sale. aviBorraInformacion deletes its rows by Almacen, Caja, Operacion.
CREATE TABLE AVI025DOC (
    Almacen    INT     NOT NULL,
    Caja       INT     NOT NULL,
    Operacion  BIGINT  NOT NULL,
    Consecutivo          INT            NOT NULL DEFAULT 0,
    Secuencia            INT            NOT NULL DEFAULT 0,
    FormaDePago          CHAR(2)        NULL,
    Institucion          VARCHAR(100)   NULL,
    Documento            VARCHAR(50)    NULL,
    Valor                DECIMAL(18,2)  NOT NULL DEFAULT 0,
    NumeroDeInstitucion  INT            NULL,
    -- syroLia: a document handed for a credit instalment (sp_GrabarPagoPorAbonoDocumentos) with the SPEI and account data that
    -- clsFactura's CFDI payment complement writes (Pago RfcEmisorCtaOrd, CtaOrdenante, RfcEmisorCtaBen, CtaBeneficiario, TipoCadPago...).
    RFCEmisorCuentaOrdenante  VARCHAR(13)    NULL,
    CtaOrdenante              VARCHAR(50)    NULL,
    RfcEmisorCtaBen           VARCHAR(13)    NULL,
    CtaBeneficiario           VARCHAR(50)    NULL,
    TipoCadenaPago            VARCHAR(10)    NULL,
    CertPago                  VARCHAR(1000)  NULL,
    CadPago                   VARCHAR(1000)  NULL,
    SelloPago                 VARCHAR(1000)  NULL,
    -- The document's currency and rate (Valor is in pesos) and the receiving bank, as clsCapturarPago's payment dialog hands them.
    Moneda                    CHAR(3)        NULL,
    TipoDeCambio              DOUBLE         NULL,
    InstitucionReceptora      VARCHAR(3)     NULL,
    KEY (Almacen, Caja, Operacion)
);
