-- Marks a global CFDI 4.0 invoice (Serie, Folio) cancelled at the SAT, with the acuse date, the SAT reason key, the kind of
-- cancellation and the reason text (evdeRia.clsMantFacturas.CancelarFacturaGlobalEmitida; aviCancelarFactura.ucCancelarFacturaGlobal).
-- Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error" (also when no such invoice).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CancelarFacturaGlobalEmitida(IN Serie VARCHAR(25), IN Folio VARCHAR(40), IN FechaDeAcuse VARCHAR(50),
    IN ClaveDeCancelacion VARCHAR(2), IN TipoDeCancelacion VARCHAR(100), IN MotivoDeCancelacion VARCHAR(150))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40 c
    SET c.Cancelada = 1, c.FechaDeAcuse = FechaDeAcuse, c.ClaveDeCancelacion = ClaveDeCancelacion,
        c.TipoDeCancelacion = TipoDeCancelacion, c.MotivoDeCancelacion = MotivoDeCancelacion
    WHERE c.serie = Serie AND c.folio = Folio AND c.Meses IS NOT NULL;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, CONCAT('No existe la factura global ', Serie, Folio) AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
