-- The stamp (TimbreFiscalDigital), the QR image and the stamp's cadena original of a CFDI 4.0 payment receipt of a credit instalment
-- (evdeRia.clsMantCFDI40PPD.RegrabarDatosComplementoTFD40PPD, clsFactura.clsFactura40PPD). Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComplementoTFD40PPD(IN Credito INT, IN NumeroDeAbono INT, IN version VARCHAR(5), IN UUID VARCHAR(36),
    IN FechaTimbrado VARCHAR(19), IN RfcProvCertif VARCHAR(13), IN Leyenda VARCHAR(1000), IN selloCFD TEXT, IN noCertificadoSAT VARCHAR(50),
    IN selloSAT TEXT, IN CodigoQR LONGBLOB, IN CadenaOriginal TEXT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40PPD c
    SET c.Complemento_version = version, c.Complemento_UUID = UUID, c.Complemento_FechaTimbrado = FechaTimbrado,
        c.Complemento_RfcProvCertif = RfcProvCertif, c.Complemento_Leyenda = Leyenda, c.Complemento_selloCFD = selloCFD,
        c.Complemento_noCertificadoSAT = noCertificadoSAT, c.Complemento_selloSAT = selloSAT, c.Complemento_CodigoQR = CodigoQR,
        c.Complemento_CadenaOriginal = CadenaOriginal
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
