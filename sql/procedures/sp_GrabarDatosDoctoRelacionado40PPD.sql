-- The document a payment of a CFDI 4.0 receipt pays (evdeRia.clsMantCFDI40PPD.GrabarDatosDoctoRelacionado40PPD, clsFactura.clsFactura40PPD):
-- the sale invoice's UUID, series and folio, currency and equivalence, balance before, amount paid, balance after and SAT
-- c_ObjetoImp; the receipt of the instalment (Credito, NumeroDeAbono) keeps the payment's number. Status row as
-- sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosDoctoRelacionado40PPD(IN Cliente INT, IN NumeroDePago INT, IN Credito INT, IN NumeroDeAbono INT,
    IN IdDocumento CHAR(36), IN Serie VARCHAR(25), IN Folio VARCHAR(50), IN MonedaDR VARCHAR(3), IN EquivalenciaDR DOUBLE, IN SaldoAnterior DOUBLE,
    IN ImporteDeAbono DOUBLE, IN SaldoInsoluto DOUBLE, IN ObjetoImp VARCHAR(2))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO DoctoRelacionado40PPD (Cliente, NumeroDePago, Credito, NumeroDeAbono, IdDocumento, Serie, Folio, MonedaDR, EquivalenciaDR,
                                       SaldoAnterior, ImporteDeAbono, SaldoInsoluto, ObjetoImp)
    VALUES (Cliente, NumeroDePago, Credito, NumeroDeAbono, TRIM(IdDocumento), Serie, Folio, MonedaDR, COALESCE(EquivalenciaDR, 1),
            COALESCE(SaldoAnterior, 0), COALESCE(ImporteDeAbono, 0), COALESCE(SaldoInsoluto, 0), ObjetoImp);
    UPDATE Comprobante40PPD c SET c.NumeroDePago = NumeroDePago WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
