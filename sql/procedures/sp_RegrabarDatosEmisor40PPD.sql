-- The issuer of a CFDI 4.0 payment receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.RegrabarDatosEmisor40PPD,
-- clsFactura.clsFactura40PPD). Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisor40PPD(IN Credito INT, IN NumeroDeAbono INT, IN Emisor_numero INT, IN Emisor_rfc VARCHAR(13),
    IN Emisor_nombre VARCHAR(256), IN Emisor_FacAtrAdquiriente VARCHAR(10), IN Emisor_RegimenFiscal VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40PPD c
    SET c.Emisor_numero = Emisor_numero, c.Emisor_rfc = Emisor_rfc, c.Emisor_nombre = Emisor_nombre,
        c.Emisor_FacAtrAdquiriente = Emisor_FacAtrAdquiriente, c.Emisor_RegimenFiscal = Emisor_RegimenFiscal
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
