-- The concept of a CFDI 4.0 payment receipt of a credit instalment (clsFactura writes one: "Pago", 84111506, ACT), written by
-- evdeRia.clsMantCFDI40PPD.GrabarDatosConcepto40PPD (sp_GrabarDatosConcepto40PPD; syroLia).
CREATE TABLE Concepto40PPD (
    Credito        INT            NOT NULL,
    NumeroDeAbono  INT            NOT NULL,
    Secuencia      INT            NOT NULL,
    ClaveProdServ  VARCHAR(8)     NULL,
    Cantidad       DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ClaveUnidad    VARCHAR(5)     NULL,
    Descripcion    VARCHAR(1000)  NULL,
    ValorUnitario  DECIMAL(18,6)  NOT NULL DEFAULT 0,
    Importe        DECIMAL(18,6)  NOT NULL DEFAULT 0,
    ObjetoImp      VARCHAR(2)     NULL,
    PRIMARY KEY (Credito, NumeroDeAbono, Secuencia)
);
