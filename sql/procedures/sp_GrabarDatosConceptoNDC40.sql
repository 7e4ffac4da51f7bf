-- One concept of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.GrabarDatosConceptoNDC40, clsFactura.clsNotaDeCredito40). Status row as
-- sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosConceptoNDC40(IN NotaDeCredito INT,
    IN Secuencia INT,
    IN ClaveProdServ VARCHAR(8),
    IN NoIdentificacion VARCHAR(256),
    IN Cantidad DOUBLE,
    IN ClaveUnidad VARCHAR(5),
    IN Unidad VARCHAR(50),
    IN Descripcion VARCHAR(1000),
    IN ValorUnitario DOUBLE,
    IN Importe DOUBLE,
    IN Descuento DOUBLE,
    IN ObjetoImp VARCHAR(2))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO ConceptoNDC40 (NotaDeCredito, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad, Unidad, Descripcion,
        ValorUnitario, Importe, Descuento, ObjetoImp)
    VALUES (NotaDeCredito, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad, Unidad, Descripcion,
        ValorUnitario, Importe, Descuento, ObjetoImp);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
