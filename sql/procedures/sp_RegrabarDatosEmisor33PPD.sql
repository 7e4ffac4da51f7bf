-- The issuer of the CFDI 3.3 payment receipt of an instalment (evdeRia.clsMantCFDI33PPD.RegrabarDatosEmisor33PPD, clsFactura
-- clsFactura33PPD). Status row as sp_RegrabarDatosComprobante33PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisor33PPD(IN Credito INT, IN NumeroDeAbono INT, IN Emisor_numero INT,
    IN Emisor_rfc VARCHAR(13), IN Emisor_nombre VARCHAR(256), IN Emisor_RegimenFiscal VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante33PPD c
    SET c.Emisor_numero = Emisor_numero, c.Emisor_rfc = Emisor_rfc, c.Emisor_nombre = Emisor_nombre,
        c.Emisor_RegimenFiscal = Emisor_RegimenFiscal
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
