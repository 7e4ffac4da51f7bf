-- The header data of a CFDI 4.0 payment receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.RegrabarDatosComprobante40PPD,
-- clsFactura.clsFactura40PPD). Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComprobante40PPD(IN Credito INT, IN NumeroDeAbono INT, IN version VARCHAR(5), IN serie VARCHAR(25),
    IN folio BIGINT, IN fecha VARCHAR(19), IN sello TEXT, IN formaDePago VARCHAR(256), IN noCertificado VARCHAR(20), IN Certificado TEXT,
    IN subtotal DOUBLE, IN Moneda VARCHAR(50), IN total DOUBLE, IN ImporteEnLetra VARCHAR(256), IN tipoDeComprobante VARCHAR(50),
    IN Exportacion VARCHAR(2), IN lugarExpedicion VARCHAR(256), IN Confirmacion VARCHAR(5))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40PPD c
    SET c.version = version, c.serie = serie, c.folio = folio, c.fecha = fecha, c.sello = sello, c.formaDePago = formaDePago,
        c.noCertificado = noCertificado, c.Certificado = Certificado, c.subtotal = subtotal, c.Moneda = Moneda, c.total = total,
        c.ImporteEnLetra = ImporteEnLetra, c.tipoDeComprobante = tipoDeComprobante, c.Exportacion = Exportacion,
        c.lugarExpedicion = lugarExpedicion, c.Confirmacion = Confirmacion
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
