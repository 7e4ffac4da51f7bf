-- A concept of a CFDI 4.0 payment receipt of a credit instalment (evdeRia.clsMantCFDI40PPD.GrabarDatosConcepto40PPD,
-- clsFactura.clsFactura40PPD). Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosConcepto40PPD(IN Credito INT, IN NumeroDeAbono INT, IN Secuencia INT, IN ClaveProdServ VARCHAR(8),
    IN Cantidad DOUBLE, IN ClaveUnidad VARCHAR(5), IN Descripcion VARCHAR(1000), IN ValorUnitario DOUBLE, IN Importe DOUBLE, IN ObjetoImp VARCHAR(2))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO Concepto40PPD (Credito, NumeroDeAbono, Secuencia, ClaveProdServ, Cantidad, ClaveUnidad, Descripcion, ValorUnitario, Importe, ObjetoImp)
    VALUES (Credito, NumeroDeAbono, Secuencia, ClaveProdServ, Cantidad, ClaveUnidad, Descripcion, ValorUnitario, Importe, ObjetoImp);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
