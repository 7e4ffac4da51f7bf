-- The stamp (TimbreFiscalDigital), QR image and stamp cadena original of a CFDI 4.0 of a sale (evdeRia.clsMantCFDI40.ConsultaDatoComplemento40;
-- the printed invoice of aviRptFact40). No row when it was not recorded.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatoComplemento40(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Complemento_version AS version, c.Complemento_UUID AS UUID, c.Complemento_FechaTimbrado AS FechaTimbrado,
           c.Complemento_RfcProvCertif AS RfcProvCertif, c.Complemento_Leyenda AS Leyenda, c.Complemento_selloCFD AS selloCFD,
           c.Complemento_noCertificadoSAT AS noCertificadoSAT, c.Complemento_selloSAT AS selloSAT, c.Complemento_CodigoQR AS CodigoQR,
           c.Complemento_CadenaOriginal AS CadenaOriginal
    FROM Comprobante40 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
