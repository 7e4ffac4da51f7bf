-- The header data of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.RegrabarDatosComprobante32, clsFactura.GenerarCFDI3_2). The
-- store's invoice counter moves up to the folio recorded, as the 3.2 generator takes its folio (sp_ConsecutivoDeFacturaNivelAlmacen)
-- without moving it. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComprobante32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN version VARCHAR(5), IN serie VARCHAR(25), IN folio BIGINT, IN fecha VARCHAR(19), IN sello TEXT,
    IN formaDePago VARCHAR(256), IN noCertificado VARCHAR(20), IN Certificado TEXT, IN condicionesDePago VARCHAR(256),
    IN subtotal DOUBLE, IN descuento DOUBLE, IN motivoDescuento VARCHAR(500), IN TipoCambio VARCHAR(10), IN Moneda VARCHAR(50),
    IN total DOUBLE, IN ImporteEnLetra VARCHAR(256), IN tipoDeComprobante VARCHAR(50), IN metodoDePago VARCHAR(256),
    IN lugarExpedicion VARCHAR(256), IN NumCtaPago VARCHAR(50), IN FolioFiscalOrig VARCHAR(20),
    IN SerieFolioFiscalOrig VARCHAR(25), IN FechaFolioFiscalOrig VARCHAR(19), IN MontoFolioFiscalOrig DOUBLE,
    IN Observaciones VARCHAR(254))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante32 c
    SET c.version = version, c.serie = serie, c.folio = folio, c.fecha = fecha, c.sello = sello, c.formaDePago = formaDePago,
        c.noCertificado = noCertificado, c.Certificado = Certificado, c.condicionesDePago = condicionesDePago,
        c.subtotal = subtotal, c.descuento = descuento, c.motivoDescuento = motivoDescuento, c.TipoCambio = TipoCambio,
        c.Moneda = Moneda, c.total = total, c.ImporteEnLetra = ImporteEnLetra, c.tipoDeComprobante = tipoDeComprobante,
        c.metodoDePago = metodoDePago, c.lugarExpedicion = lugarExpedicion, c.NumCtaPago = NumCtaPago,
        c.FolioFiscalOrig = FolioFiscalOrig, c.SerieFolioFiscalOrig = SerieFolioFiscalOrig,
        c.FechaFolioFiscalOrig = FechaFolioFiscalOrig, c.MontoFolioFiscalOrig = MontoFolioFiscalOrig,
        c.Observaciones = Observaciones
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    UPDATE AVI002ALM a SET a.`Consecutivo de facturas` = GREATEST(a.`Consecutivo de facturas`, folio) WHERE a.Almacen = Almacen;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
