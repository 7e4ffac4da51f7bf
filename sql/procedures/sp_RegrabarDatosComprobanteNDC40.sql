-- The header data of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.RegrabarDatosComprobanteNDC40, clsFactura.clsNotaDeCredito40).
-- Status row as sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComprobanteNDC40(IN NotaDeCredito INT,
    IN version VARCHAR(5),
    IN serie VARCHAR(25),
    IN folio BIGINT,
    IN fecha VARCHAR(19),
    IN sello TEXT,
    IN formaDePago VARCHAR(256),
    IN noCertificado VARCHAR(20),
    IN Certificado TEXT,
    IN condicionesDePago VARCHAR(256),
    IN subtotal DOUBLE,
    IN descuento DOUBLE,
    IN TipoCambio VARCHAR(10),
    IN Moneda VARCHAR(50),
    IN total DOUBLE,
    IN ImporteEnLetra VARCHAR(256),
    IN tipoDeComprobante VARCHAR(50),
    IN Exportacion VARCHAR(2),
    IN metodoDePago VARCHAR(256),
    IN lugarExpedicion VARCHAR(256),
    IN Confirmacion VARCHAR(5),
    IN TotalImpuestosRetenidos DOUBLE,
    IN TotalImpuestosTrasladados DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE ComprobanteNDC40 c
    SET c.version = version, c.serie = serie, c.folio = folio, c.fecha = fecha, c.sello = sello, c.formaDePago = formaDePago,
        c.noCertificado = noCertificado, c.Certificado = Certificado, c.condicionesDePago = condicionesDePago,
        c.subtotal = subtotal, c.descuento = descuento, c.TipoCambio = TipoCambio, c.Moneda = Moneda, c.total = total,
        c.ImporteEnLetra = ImporteEnLetra, c.tipoDeComprobante = tipoDeComprobante, c.Exportacion = Exportacion,
        c.metodoDePago = metodoDePago, c.lugarExpedicion = lugarExpedicion, c.Confirmacion = Confirmacion,
        c.TotalImpuestosRetenidos = TotalImpuestosRetenidos, c.TotalImpuestosTrasladados = TotalImpuestosTrasladados
    WHERE c.NotaDeCredito = NotaDeCredito;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
