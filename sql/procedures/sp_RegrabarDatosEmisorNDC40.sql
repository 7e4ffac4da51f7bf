-- The issuer of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.RegrabarDatosEmisorNDC40, clsFactura.clsNotaDeCredito40). Status row as
-- sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisorNDC40(IN NotaDeCredito INT,
    IN Emisor_numero INT,
    IN Emisor_rfc VARCHAR(13),
    IN Emisor_nombre VARCHAR(256),
    IN Emisor_RegimenFiscal VARCHAR(3),
    IN Emisor_FacAtrAdquiriente VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE ComprobanteNDC40 c
    SET c.Emisor_numero = Emisor_numero, c.Emisor_rfc = Emisor_rfc, c.Emisor_nombre = Emisor_nombre,
        c.Emisor_RegimenFiscal = Emisor_RegimenFiscal, c.Emisor_FacAtrAdquiriente = Emisor_FacAtrAdquiriente
    WHERE c.NotaDeCredito = NotaDeCredito;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
