-- Undoes what was recorded for the CFDI 3.3 payment receipt of a credit instalment when stamping it fails (evdeRia.clsRollBackFactura
-- .RollBackFactura33PPD; clsFactura.clsFactura33PPD and syroLia.ucCXCDiaria): the receipt with its concept, relations, payments and documents,
-- and the series and folio written on the instalment. The payment of the instalment stays. Status row: Resultado 'OK', or 'NOK' with
-- the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RollBackFactura33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    DELETE p FROM Pago33PPD p JOIN DoctoRelacionado33PPD d ON d.Cliente = p.Cliente AND d.NumeroDePago = p.NumeroDePago
    WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE d FROM DoctoRelacionado33PPD d WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Concepto33PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    DELETE u FROM UUIDRelacionado33PPD u WHERE u.Credito = Credito AND u.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Comprobante33PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    UPDATE AVI044COB b SET b.`Letra de factura` = NULL, b.Factura = NULL WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
    COMMIT;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
