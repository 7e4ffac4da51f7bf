-- The receiver of a CFDI 4.0 payment receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.RegrabarDatosReceptor40PPD,
-- clsFactura.clsFactura40PPD); Receptor_numero is the customer that clsUUIDEmisorCliente's picker lists it by. Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosReceptor40PPD(IN Credito INT, IN NumeroDeAbono INT, IN Receptor_numero INT, IN Receptor_rfc VARCHAR(13),
    IN Receptor_nombre VARCHAR(256), IN Receptor_pais VARCHAR(50), IN Receptor_NumRegIdTrib VARCHAR(40), IN Receptor_UsoCFDI VARCHAR(4))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40PPD c
    SET c.Receptor_numero = Receptor_numero, c.Receptor_rfc = Receptor_rfc, c.Receptor_nombre = Receptor_nombre, c.Receptor_pais = Receptor_pais,
        c.Receptor_NumRegIdTrib = Receptor_NumRegIdTrib, c.Receptor_UsoCFDI = Receptor_UsoCFDI
    WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
