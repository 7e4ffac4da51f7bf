-- The header data of a CFDI 3.3 of a sale or transfer (evdeRia.clsMantCFDI33.RegrabarDatosComprobante33, clsFactura.clsFactura33). Status
-- row as sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosComprobante33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN version VARCHAR(5), IN serie VARCHAR(25), IN folio BIGINT, IN fecha VARCHAR(19), IN sello TEXT, IN formaDePago VARCHAR(256),
    IN noCertificado VARCHAR(20), IN Certificado TEXT, IN condicionesDePago VARCHAR(256), IN subtotal DOUBLE, IN descuento DOUBLE,
    IN TipoCambio VARCHAR(10), IN Moneda VARCHAR(50), IN total DOUBLE, IN ImporteEnLetra VARCHAR(256), IN tipoDeComprobante VARCHAR(50),
    IN metodoDePago VARCHAR(256), IN lugarExpedicion VARCHAR(256), IN Confirmacion VARCHAR(5), IN TotalImpuestosRetenidos DOUBLE,
    IN TotalImpuestosTrasladados DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante33 c
    SET c.version = version, c.serie = serie, c.folio = folio, c.fecha = fecha, c.sello = sello, c.formaDePago = formaDePago,
        c.noCertificado = noCertificado, c.Certificado = Certificado, c.condicionesDePago = condicionesDePago,
        c.subtotal = subtotal, c.descuento = descuento, c.TipoCambio = TipoCambio, c.Moneda = Moneda, c.total = total,
        c.ImporteEnLetra = ImporteEnLetra, c.tipoDeComprobante = tipoDeComprobante, c.metodoDePago = metodoDePago,
        c.lugarExpedicion = lugarExpedicion, c.Confirmacion = Confirmacion,
        c.TotalImpuestosRetenidos = TotalImpuestosRetenidos, c.TotalImpuestosTrasladados = TotalImpuestosTrasladados
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
