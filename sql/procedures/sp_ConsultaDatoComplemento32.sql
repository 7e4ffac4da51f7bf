-- The stamp (TimbreFiscalDigital 1.0), QR image and stamp cadena original of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.
-- ConsultaDatoComplemento32; the printed invoice of AviRptFact32). No row when it was not recorded.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatoComplemento32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Complemento_version AS version, c.Complemento_UUID AS UUID, c.Complemento_FechaTimbrado AS FechaTimbrado,
           c.Complemento_selloCFD AS selloCFD, c.Complemento_noCertificadoSAT AS noCertificadoSAT, c.Complemento_selloSAT AS selloSAT,
           c.Complemento_CodigoQR AS CodigoQR, c.Complemento_CadenaOriginal AS CadenaOriginal
    FROM Comprobante32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
