-- Adds a document (cheque, card, transfer) handed in a payment of a sale (evdeRia.clsMantPagos.GrabarDocumentoDePago;
-- clsVentas.ucCaja.RegistrarVenta, one per document of clsCapturarPago's payment dialog, after sp_GrabarPago has counted their sum):
-- a row of AVI025DOC after the payment's others, with its SAT c_FormaPago (two digits, as clsFactura writes it in the CFDI), the
-- issuing bank's name and number, the document and its value, the receiving bank's number (the dialog's Institución) and the
-- SPEI / account data of the payment complement. The fields AVI025DOC has no column for (operation date and hour, SPEI key,
-- names, RFCs and account types, concept, VAT) are not kept.
-- Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the document's Secuencia.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDocumentoDePago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN FechaOperacion CHAR(10), IN HoraOperacion CHAR(8), IN ClaveSPEI CHAR(20), IN CertPago VARCHAR(1000), IN CadPago VARCHAR(1000),
    IN SelloPago VARCHAR(1000), IN FormaDePago CHAR(2), IN Documento VARCHAR(50), IN Valor DOUBLE, IN Institucion VARCHAR(100),
    IN NumeroDeInstitucion INT, IN RFCEmisor VARCHAR(15), IN NombreEmisor VARCHAR(80), IN RFCEmisorCuentaOrdenante VARCHAR(15),
    IN EmisorTipoDeCuenta VARCHAR(10), IN CuentaOrdenante VARCHAR(50), IN TipoCadenaPago VARCHAR(10), IN NombreBcoEmisorCtaOrdExt VARCHAR(100),
    IN ReceptorInstitucion VARCHAR(100), IN ReceptorNumDeInstitucion CHAR(3), IN RFCReceptor CHAR(15), IN NombreReceptor VARCHAR(80),
    IN RFCReceptorCuentaBeneficiario VARCHAR(15), IN ReceptorTipoDeCuenta VARCHAR(10), IN ReceptorCuenta VARCHAR(50),
    IN ReceptorConcepto VARCHAR(100), IN IVA DOUBLE)
BEGIN
    DECLARE vSecuencia INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT COALESCE(MAX(d.Secuencia), 0) + 1 INTO vSecuencia FROM AVI025DOC d
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.Consecutivo = Consecutivo;
    INSERT INTO AVI025DOC (Almacen, Caja, Operacion, Consecutivo, Secuencia, FormaDePago, Institucion, Documento, Valor, NumeroDeInstitucion,
                           RFCEmisorCuentaOrdenante, CtaOrdenante, RfcEmisorCtaBen, CtaBeneficiario, TipoCadenaPago, CertPago, CadPago, SelloPago,
                           InstitucionReceptora)
    VALUES (Almacen, Caja, Operacion, Consecutivo, vSecuencia, LPAD(TRIM(FormaDePago), 2, '0'), NULLIF(TRIM(Institucion), ''), TRIM(Documento), COALESCE(Valor, 0),
            NumeroDeInstitucion, NULLIF(TRIM(RFCEmisorCuentaOrdenante), ''), NULLIF(TRIM(CuentaOrdenante), ''),
            NULLIF(TRIM(RFCReceptorCuentaBeneficiario), ''), NULLIF(TRIM(ReceptorCuenta), ''), NULLIF(TRIM(TipoCadenaPago), ''),
            NULLIF(CertPago, ''), NULLIF(CadPago, ''), NULLIF(SelloPago, ''), NULLIF(TRIM(ReceptorNumDeInstitucion), ''));
    SELECT 'OK' AS Resultado, vSecuencia AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
