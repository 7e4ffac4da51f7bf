-- Undoes a credit note whose CFDI 4.0 could not be made (evdeRia.clsFacturacion.DSReversarNotaDeCredito40 through clsFactura
-- clsNotaDeCredito40.ReversarNotaDeCredito40, called by aviNotaDeCredito): the note, its lines and whatever of its CFDI was saved go,
-- unless it was stamped. Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RollBackNotaDeCredito40(IN NotaDeCredito INT)
BEGIN
    IF EXISTS (SELECT 1 FROM ComprobanteNDC40 c WHERE c.NotaDeCredito = NotaDeCredito AND c.Complemento_UUID > '') THEN
        SELECT 'NOK' AS Resultado, 'La nota de credito ya esta timbrada' AS `Codigo de error`;
    ELSE
        DELETE c FROM ConceptoNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
        DELETE c FROM ImpuestoRTNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
        DELETE c FROM UUIDRelacionadoNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
        DELETE c FROM ComprobanteNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
        DELETE d FROM AVI027NDD d WHERE d.`Nota de credito` = NotaDeCredito;
        DELETE n FROM AVI027NDC n WHERE n.`Nota de credito` = NotaDeCredito;
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
