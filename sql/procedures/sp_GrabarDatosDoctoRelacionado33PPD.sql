-- The document a payment of a CFDI 3.3 payment receipt pays (evdeRia.clsMantCFDI33PPD.GrabarDatosDoctoRelacionado33PPD, clsFactura
-- clsFactura33PPD): the sale invoice's UUID, series and folio, currency and rate, SAT c_MetodoPago, balance before, amount paid and
-- balance after; the receipt of the instalment (Credito, NumeroDeAbono) keeps the payment's number. Status row: Resultado 'OK', or
-- 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosDoctoRelacionado33PPD(IN Cliente INT, IN NumeroDePago INT, IN Credito INT, IN NumeroDeAbono INT,
    IN IdDocumento CHAR(36), IN Serie VARCHAR(25), IN Folio VARCHAR(50), IN MonedaDR VARCHAR(3), IN TipoDeCambioDR DOUBLE,
    IN MetodoDePagoDR VARCHAR(3), IN SaldoAnterior DOUBLE, IN ImporteDeAbono DOUBLE, IN SaldoInsoluto DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO DoctoRelacionado33PPD (Cliente, NumeroDePago, Credito, NumeroDeAbono, IdDocumento, Serie, Folio, MonedaDR, TipoDeCambioDR,
                                       MetodoDePagoDR, SaldoAnterior, ImporteDeAbono, SaldoInsoluto)
    VALUES (Cliente, NumeroDePago, Credito, NumeroDeAbono, TRIM(IdDocumento), Serie, Folio, MonedaDR, COALESCE(TipoDeCambioDR, 1),
            MetodoDePagoDR, COALESCE(SaldoAnterior, 0), COALESCE(ImporteDeAbono, 0), COALESCE(SaldoInsoluto, 0));
    UPDATE Comprobante33PPD c SET c.NumeroDePago = NumeroDePago WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
