-- The receiver of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.RegrabarDatosReceptorNDC40, clsFactura.clsNotaDeCredito40). Status row as
-- sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosReceptorNDC40(IN NotaDeCredito INT,
    IN Receptor_numero INT,
    IN Receptor_rfc VARCHAR(13),
    IN Receptor_nombre VARCHAR(256),
    IN Receptor_codigoPostal VARCHAR(5),
    IN Receptor_pais VARCHAR(50),
    IN Receptor_NumRegIdTrib VARCHAR(40),
    IN Receptor_RegimenFiscal VARCHAR(3),
    IN Receptor_UsoCFDI VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE ComprobanteNDC40 c
    SET c.Receptor_numero = Receptor_numero, c.Receptor_rfc = Receptor_rfc, c.Receptor_nombre = Receptor_nombre,
        c.Receptor_codigoPostal = Receptor_codigoPostal, c.Receptor_pais = Receptor_pais, c.Receptor_NumRegIdTrib = Receptor_NumRegIdTrib,
        c.Receptor_RegimenFiscal = Receptor_RegimenFiscal, c.Receptor_UsoCFDI = Receptor_UsoCFDI
    WHERE c.NotaDeCredito = NotaDeCredito;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
