-- Records a withheld tax of a payment of a CFDI 4.0 receipt (ImpuestosP RetencionP; evdeRia.clsMantCFDI40PPD.GrabarDatosImpuestosRPRT40PPD,
-- clsFactura.clsFactura40PPD) in ImpuestoPago40PPD, Nivel 'P': SAT c_Impuesto name and key, amount and percentage. Status row as
-- sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuestosRPRT40PPD(IN Cliente INT, IN NumeroDePago INT, IN Secuencia INT, IN TipoDeImpuesto CHAR(1),
    IN impuesto VARCHAR(50), IN importe DOUBLE, IN ClaveImpuesto VARCHAR(3), IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO ImpuestoPago40PPD (Cliente, NumeroDePago, Nivel, Secuencia, TipoDeImpuesto, Impuesto, Importe, ClaveImpuesto, Porcentaje)
    VALUES (Cliente, NumeroDePago, 'P', Secuencia, TipoDeImpuesto, impuesto, importe, ClaveImpuesto, Porcentaje);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
