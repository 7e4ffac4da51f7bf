-- Starts the record of the stamped CFDI 3.3 payment receipt of an instalment (evdeRia.clsMantCFDI33PPD.GrabarDatosComprobante33PPD,
-- clsFactura.clsFactura33PPD): what an earlier record of it held goes, and its header row is made. Status row: Resultado 'OK', or 'ERROR'
-- with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosComprobante33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM Concepto33PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM UUIDRelacionado33PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    DELETE c FROM Comprobante33PPD c WHERE c.Credito = Credito AND c.NumeroDeAbono = NumeroDeAbono;
    INSERT INTO Comprobante33PPD (Credito, NumeroDeAbono) VALUES (Credito, NumeroDeAbono);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
