-- Starts the record of the stamped CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.GrabarDatosComprobanteNDC40, clsFactura.clsNotaDeCredito40):
-- what an earlier record of the same note held goes, and its header row is made; the sp_Regrabar...NDC40 and sp_Grabar...NDC40 calls
-- fill it. Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComprobanteNDC40(IN NotaDeCredito INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM ConceptoNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
    DELETE c FROM ImpuestoRTNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
    DELETE c FROM UUIDRelacionadoNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
    DELETE c FROM ComprobanteNDC40 c WHERE c.NotaDeCredito = NotaDeCredito;
    INSERT INTO ComprobanteNDC40 (NotaDeCredito) VALUES (NotaDeCredito);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
