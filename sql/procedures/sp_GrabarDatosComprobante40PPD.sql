-- Starts the record of a stamped CFDI 4.0 payment receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.GrabarDatosComprobante40PPD,
-- clsFactura.clsFactura40PPD; syroLia): what an earlier record of the same instalment held goes (its concept, relations, and the
-- payments with their documents and taxes), and its header row is made; the sp_Regrabar...40PPD and sp_Grabar...40PPD calls fill it.
-- Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComprobante40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE i FROM ImpuestoPago40PPD i JOIN DoctoRelacionado40PPD d ON d.Cliente = i.Cliente AND d.NumeroDePago = i.NumeroDePago
    WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE p FROM Pago40PPD p JOIN DoctoRelacionado40PPD d ON d.Cliente = p.Cliente AND d.NumeroDePago = p.NumeroDePago
    WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE d FROM DoctoRelacionado40PPD d WHERE d.Credito = Credito AND d.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Concepto40PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    DELETE u FROM UUIDRelacionado40PPD u WHERE u.Credito = Credito AND u.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Comprobante40PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    INSERT INTO Comprobante40PPD (Credito, NumeroDeAbono) VALUES (Credito, NumeroDeAbono);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
