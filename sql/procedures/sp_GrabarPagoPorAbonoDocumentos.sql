-- Adds a document (card, cheque, transfer) handed for an instalment (evdeRia.clsMantPagos.GrabarPagoPorAbonoDocumentos; syroLia
-- ucCXCDiaria, after sp_GrabarPagoPorAbonoAlCredito): a row of AVI025DOC on the instalment's payment (SAT c_FormaPago, issuing
-- bank, document, value, its currency and rate, the receiving bank and the SPEI / account data of the payment complement); its
-- value in pesos (Valor at TipoDeCambio when given) is kept and adds to the payment's documents and total, and the change and the
-- instalment's paid amount follow. The fields the complement does not write (operation date and hour, SPEI key, bank names,
-- concept, VAT) are not kept.
-- Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the document's Secuencia.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPagoPorAbonoDocumentos(IN Credito INT, IN NumeroDeAbono INT, IN FechaOperacion CHAR(10),
    IN HoraOperacion CHAR(8), IN ClaveSPEI CHAR(20), IN CertPago VARCHAR(1000), IN CadPago VARCHAR(1000), IN SelloPago VARCHAR(1000),
    IN FormaDePago CHAR(2), IN Documento CHAR(100), IN Valor DOUBLE, IN Moneda CHAR(3), IN TipoDeCambio DOUBLE, IN Institucion VARCHAR(3),
    IN RFCEmisor VARCHAR(15), IN NombreEmisor VARCHAR(80), IN RFCEmisorCuentaOrdenante VARCHAR(13), IN EmisorTipoDeCuenta VARCHAR(10),
    IN CtaOrdenante CHAR(50), IN TipoCadenaPago CHAR(10), IN NomBancoOrdExt VARCHAR(300), IN InstitucionReceptora VARCHAR(3),
    IN RFCReceptor CHAR(15), IN NombreReceptor VARCHAR(80), IN RFCReceptorCtaBen VARCHAR(13), IN ReceptorTipoDeCuenta VARCHAR(10),
    IN CtaBeneficiario CHAR(50), IN ReceptorConcepto VARCHAR(100), IN IVA DOUBLE)
BEGIN
    DECLARE vAlmacen INT;
    DECLARE vCaja INT;
    DECLARE vOperacion BIGINT;
    DECLARE vSecuencia INT;
    DECLARE vValorMN DOUBLE DEFAULT Valor * IF(TipoDeCambio > 0, TipoDeCambio, 1);
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT b.Almacen, b.Caja, b.Operacion INTO vAlmacen, vCaja, vOperacion
    FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono LIMIT 1;
    UPDATE AVI025PAG p
    SET p.`Importe en documentos` = p.`Importe en documentos` + vValorMN, p.`Total pagado` = p.`Total pagado` + vValorMN
    WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono;
    IF NOT EXISTS (SELECT 1 FROM AVI025PAG x WHERE x.Almacen = vAlmacen AND x.Caja = vCaja AND x.Operacion = vOperacion
                                                 AND x.Consecutivo = NumeroDeAbono) THEN
        SELECT 'NOK' AS Resultado, 0 AS Llave, 'No existe el pago del abono' AS `Codigo de error`;
    ELSE
        SELECT COALESCE(MAX(d.Secuencia), 0) + 1 INTO vSecuencia FROM AVI025DOC d
        WHERE d.Almacen = vAlmacen AND d.Caja = vCaja AND d.Operacion = vOperacion AND d.Consecutivo = NumeroDeAbono;
        INSERT INTO AVI025DOC (Almacen, Caja, Operacion, Consecutivo, Secuencia, FormaDePago, Institucion, Documento, Valor, NumeroDeInstitucion,
                               RFCEmisorCuentaOrdenante, CtaOrdenante, RfcEmisorCtaBen, CtaBeneficiario, TipoCadenaPago, CertPago, CadPago, SelloPago,
                               Moneda, TipoDeCambio, InstitucionReceptora)
        VALUES (vAlmacen, vCaja, vOperacion, NumeroDeAbono, vSecuencia, FormaDePago, Institucion, TRIM(Documento), vValorMN,
                IF(Institucion REGEXP '^[0-9]+$', CAST(Institucion AS INT), NULL), NULLIF(RFCEmisorCuentaOrdenante, ''), NULLIF(TRIM(CtaOrdenante), ''),
                NULLIF(RFCReceptorCtaBen, ''), NULLIF(TRIM(CtaBeneficiario), ''), NULLIF(TRIM(TipoCadenaPago), ''), NULLIF(CertPago, ''),
                NULLIF(CadPago, ''), NULLIF(SelloPago, ''), NULLIF(TRIM(Moneda), ''), TipoDeCambio, NULLIF(TRIM(InstitucionReceptora), ''));
        UPDATE AVI025PAG p SET p.`Cambio entregado` = GREATEST(p.`Total pagado` - p.`Total a pagar`, 0)
        WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono;
        UPDATE AVI044COB b SET b.`Importe de abono` = (SELECT LEAST(p.`Total pagado`, p.`Total a pagar`) FROM AVI025PAG p
            WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono)
        WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        SELECT 'OK' AS Resultado, vSecuencia AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
