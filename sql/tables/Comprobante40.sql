-- CFDI 4.0 of a sale (one row per comprobante of an operation), written by evdeRia.clsMantCFDI40's sp_GrabarDatosComprobante40
-- and sp_Regrabar{Comprobante,Emisor,Receptor,ComplementoTFD}40 (columns after their parameters: Receptor_numero, Complemento_UUID).
-- 044's UUID picker lists it by receiver (sp_FacturasPorEmisorYReceptor).
CREATE TABLE Comprobante40 (
    Almacen           INT            NOT NULL,
    Caja              INT            NOT NULL,
    Operacion         BIGINT         NOT NULL,
    Consecutivo       INT            NOT NULL DEFAULT 1,
    serie             VARCHAR(25)    NULL,
    folio             BIGINT         NULL,
    fecha             VARCHAR(19)    NULL,
    total             DECIMAL(18,2)  NOT NULL DEFAULT 0,
    Receptor_numero   INT            NULL,
    Complemento_UUID  VARCHAR(36)    NULL,
    PRIMARY KEY (Almacen, Caja, Operacion, Consecutivo)
);
