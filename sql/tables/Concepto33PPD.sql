-- The concept ("Pago") of a CFDI 3.3 payment receipt, written by evdeRia.clsMantCFDI33PPD.GrabarDatosConcepto33PPD
-- (sp_GrabarDatosConcepto33PPD, clsFactura.clsFactura33PPD).
CREATE TABLE Concepto33PPD (
    Credito           INT            NOT NULL,
    NumeroDeAbono     INT            NOT NULL,
    Secuencia         INT            NOT NULL,
    ClaveProdServ     VARCHAR(8)     NULL,
    NoIdentificacion  VARCHAR(256)   NULL,
    Cantidad          DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ClaveUnidad       VARCHAR(5)     NULL,
    Unidad            VARCHAR(50)    NULL,
    Descripcion       VARCHAR(1000)  NULL,
    ValorUnitario     DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe           DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Descuento         DECIMAL(18,6)  NOT NULL DEFAULT 0,
    CuentaPredial     VARCHAR(150)   NULL,
    PRIMARY KEY (Credito, NumeroDeAbono, Secuencia)
);
