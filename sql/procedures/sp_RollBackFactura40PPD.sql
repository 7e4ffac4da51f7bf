-- Undoes what was recorded for the CFDI 4.0 payment receipt of a credit instalment when stamping it fails (evdeRia.clsRollBackFactura
-- .RollBackFactura40PPD; clsFactura.clsFactura40PPD and syroLia.ucCXCDiaria): the receipt with its concept, relations, payments, documents and
-- taxes, and the series and folio written on the instalment. The payment of the instalment stays. Status row: Resultado 'OK', or
-- 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RollBackFactura40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    DELETE i FROM ImpuestoPago40PPD i JOIN DoctoRelacionado40PPD d ON d.Cliente = i.Cliente AND d.NumeroDePago = i.NumeroDePago
    WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE p FROM Pago40PPD p JOIN DoctoRelacionado40PPD d ON d.Cliente = p.Cliente AND d.NumeroDePago = p.NumeroDePago
    WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE d FROM DoctoRelacionado40PPD d WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Concepto40PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    DELETE u FROM UUIDRelacionado40PPD u WHERE u.Credito = Credito AND u.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Comprobante40PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    UPDATE AVI044COB b SET b.`Letra de factura` = NULL, b.Factura = NULL WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
    COMMIT;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
