-- The documents handed for an instalment, largest first (DSDatosParaFacturar40PPD, table DocumentosPago): SAT c_FormaPago, the
-- institution, the document, its value in pesos, the currency and rate it was handed in and the accounts and SPEI chain of the
-- payment complement.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDocumentosDePago40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT d.Secuencia, d.FormaDePago, d.Institucion AS DescripcionFDP, d.Documento, d.Valor, COALESCE(d.Moneda, 'MXN') AS Moneda,
           COALESCE(NULLIF(d.TipoDeCambio, 0), 1) AS TipoDeCambio,
           d.RFCEmisorCuentaOrdenante, d.CtaOrdenante, d.RfcEmisorCtaBen, d.CtaBeneficiario, d.TipoCadenaPago, d.CertPago, d.CadPago, d.SelloPago
    FROM AVI044COB b
    JOIN AVI025DOC d ON d.Almacen = b.Almacen AND d.Caja = b.Caja AND d.Operacion = b.Operacion AND d.Consecutivo = b.NumeroDeAbono
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono
    ORDER BY d.Valor DESC, d.Secuencia;
END //
DELIMITER ;
