-- CFDI 4.0 of a payment on a credit sale (one row per Credito and NumeroDeAbono), written by evdeRia.clsMantCFDI40PPD's
-- sp_GrabarDatosComprobante40PPD and sp_Regrabar{Comprobante,Emisor,Receptor,ComplementoTFD}40PPD.
-- 044's UUID picker lists it by receiver (sp_FacturasPorEmisorYReceptorPPD).
CREATE TABLE Comprobante40PPD (
    Credito           INT            NOT NULL,
    NumeroDeAbono     INT            NOT NULL,
    serie             VARCHAR(25)    NULL,
    folio             BIGINT         NULL,
    fecha             VARCHAR(19)    NULL,
    total             DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Receptor_numero   INT            NULL,
    Complemento_UUID  VARCHAR(36)    NULL,
    -- 055_aviReimprimirFactura: the number of the receipt's payment (NumeroDePago of the complement), printed on the reprint
    -- (sp_ConsultaComplementoPagosXCredito).
    NumeroDePago      INT            NOT NULL DEFAULT 0,
    PRIMARY KEY (Credito, NumeroDeAbono)
);
