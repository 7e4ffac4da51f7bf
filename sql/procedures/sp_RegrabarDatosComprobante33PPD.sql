-- The header data of the CFDI 3.3 payment receipt of an instalment (evdeRia.clsMantCFDI33PPD.RegrabarDatosComprobante33PPD, clsFactura
-- clsFactura33PPD). The invoice counter of the credit's store moves up to the folio recorded, as the receipt takes its folio
-- (sp_ConsecutivoDeFacturaNivelAlmacen) without moving it. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComprobante33PPD(IN Credito INT, IN NumeroDeAbono INT, IN version VARCHAR(5),
    IN serie VARCHAR(25), IN folio BIGINT, IN fecha VARCHAR(19), IN sello TEXT, IN formaDePago VARCHAR(256),
    IN noCertificado VARCHAR(20), IN Certificado TEXT, IN condicionesDePago VARCHAR(256), IN subtotal DOUBLE, IN descuento DOUBLE,
    IN TipoCambio VARCHAR(10), IN Moneda VARCHAR(50), IN total DOUBLE, IN ImporteEnLetra VARCHAR(256),
    IN tipoDeComprobante VARCHAR(50), IN metodoDePago VARCHAR(256), IN lugarExpedicion VARCHAR(256), IN Confirmacion VARCHAR(5),
    IN TotalImpuestosRetenidos DOUBLE, IN TotalImpuestosTrasladados DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante33PPD c
    SET c.version = version, c.serie = serie, c.folio = folio, c.fecha = fecha, c.sello = sello, c.formaDePago = formaDePago,
        c.noCertificado = noCertificado, c.Certificado = Certificado, c.condicionesDePago = condicionesDePago,
        c.subtotal = subtotal, c.descuento = descuento, c.TipoCambio = TipoCambio, c.Moneda = Moneda, c.total = total,
        c.ImporteEnLetra = ImporteEnLetra, c.tipoDeComprobante = tipoDeComprobante, c.metodoDePago = metodoDePago,
        c.lugarExpedicion = lugarExpedicion, c.Confirmacion = Confirmacion, c.TotalImpuestosRetenidos = TotalImpuestosRetenidos,
        c.TotalImpuestosTrasladados = TotalImpuestosTrasladados
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    UPDATE AVI002ALM a JOIN AVI043CXC x ON x.Almacen = a.Almacen AND x.Credito = Credito
    SET a.`Consecutivo de facturas` = GREATEST(a.`Consecutivo de facturas`, folio);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
