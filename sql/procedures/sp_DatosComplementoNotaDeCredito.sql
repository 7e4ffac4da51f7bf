-- The stamped CFDI 4.0 of a credit note (ComprobanteNDC40; table NdCComplemento of evdeRia.clsFacturacion.DSDatosParaNotaDeCredito40:
-- clsFactura.clsNotaDeCredito40 stops when it already has a UUID, briroVia40 prints it). No row before the note is stamped.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosComplementoNotaDeCredito(IN NotaDeCredito INT)
BEGIN
    SELECT c.*
    FROM ComprobanteNDC40 c
    WHERE c.NotaDeCredito = NotaDeCredito;
END //
DELIMITER ;
