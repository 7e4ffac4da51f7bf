-- A payment (Pago node of the payment complement 2.0) of a customer's CFDI 4.0 receipt (evdeRia.clsMantCFDI40PPD.
-- GrabarDatosComplementoPago40PPD, clsFactura.clsFactura40PPD): date and hour, SAT c_FormaPago, currency and rate, amount, operation
-- number, accounts and SPEI chain. It takes the customer's next payment number, which clsFactura hands to the document and taxes that
-- hang off it. Status row: Resultado 'OK' with NumeroDePago, or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComplementoPago40PPD(IN Cliente INT, IN FechaDelPago CHAR(10), IN HoraDelPago CHAR(8), IN FormaDePagop CHAR(2),
    IN MonedaP CHAR(3), IN TipoDeCambioP DOUBLE, IN Monto DOUBLE, IN Documento VARCHAR(50), IN RfcEmisorCuentaOrdenante VARCHAR(15),
    IN Institucion CHAR(3), IN NomBancoOrdExt VARCHAR(300), IN CtaOrdenante VARCHAR(50), IN RfcEmisorCtaBen CHAR(15), IN CtaBeneficiario VARCHAR(50),
    IN TipoCadenaPago CHAR(10), IN CertPago VARCHAR(1000), IN CadPago VARCHAR(1000), IN SelloPago VARCHAR(1000))
BEGIN
    DECLARE vNumeroDePago INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    SELECT COALESCE(MAX(p.NumeroDePago), 0) + 1 INTO vNumeroDePago FROM Pago40PPD p WHERE p.Cliente = Cliente;
    INSERT INTO Pago40PPD (Cliente, NumeroDePago, FechaDelPago, HoraDelPago, FormaDePagoP, MonedaP, TipoDeCambioP, Monto, Documento,
                           RfcEmisorCuentaOrdenante, Institucion, NomBancoOrdExt, CtaOrdenante, RfcEmisorCtaBen, CtaBeneficiario, TipoCadenaPago,
                           CertPago, CadPago, SelloPago)
    VALUES (Cliente, vNumeroDePago, FechaDelPago, HoraDelPago, FormaDePagop, MonedaP, TipoDeCambioP, Monto, NULLIF(Documento, ''),
            NULLIF(RfcEmisorCuentaOrdenante, ''), NULLIF(Institucion, ''), NULLIF(NomBancoOrdExt, ''), NULLIF(CtaOrdenante, ''),
            NULLIF(RfcEmisorCtaBen, ''), NULLIF(CtaBeneficiario, ''), NULLIF(TipoCadenaPago, ''), NULLIF(CertPago, ''), NULLIF(CadPago, ''),
            NULLIF(SelloPago, ''));
    SELECT 'OK' AS Resultado, vNumeroDePago AS NumeroDePago, vNumeroDePago AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
