-- One tax of a concept of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.GrabarDatosImpuestosNDCRT40, clsFactura.clsNotaDeCredito40):
-- TipoDeImpuesto R or T. Status row as sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuestosNDCRT40(IN NotaDeCredito INT,
    IN Secuencia INT,
    IN Base DOUBLE,
    IN TipoDeImpuesto VARCHAR(1),
    IN impuesto VARCHAR(50),
    IN TipoFactor VARCHAR(10),
    IN tasa DOUBLE,
    IN importe DOUBLE,
    IN ClaveImpuesto VARCHAR(3),
    IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO ImpuestoRTNDC40 (NotaDeCredito, Secuencia, Base, TipoDeImpuesto, impuesto, TipoFactor, tasa, importe, ClaveImpuesto, Porcentaje)
    VALUES (NotaDeCredito, Secuencia, Base, TipoDeImpuesto, impuesto, TipoFactor, tasa, importe, ClaveImpuesto, Porcentaje);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
