-- The concept of the CFDI 3.3 payment receipt of an instalment (evdeRia.clsMantCFDI33PPD.GrabarDatosConcepto33PPD, clsFactura
-- clsFactura33PPD). Status row as sp_GrabarDatosComprobante33PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosConcepto33PPD(IN Credito INT, IN NumeroDeAbono INT, IN Secuencia INT,
    IN ClaveProdServ VARCHAR(8), IN NoIdentificacion VARCHAR(256), IN Cantidad DOUBLE, IN ClaveUnidad VARCHAR(5),
    IN Unidad VARCHAR(50), IN Descripcion VARCHAR(1000), IN ValorUnitario DOUBLE, IN Importe DOUBLE, IN Descuento DOUBLE,
    IN CuentaPredial VARCHAR(150))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO Concepto33PPD (Credito, NumeroDeAbono, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad, Unidad, Descripcion,
        ValorUnitario, Importe, Descuento, CuentaPredial)
    VALUES (Credito, NumeroDeAbono, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad, Unidad, Descripcion,
        ValorUnitario, Importe, Descuento, NULLIF(CuentaPredial, ''));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
