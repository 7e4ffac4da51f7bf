-- Records a tax (withheld R or transferred T) of the document a payment of a CFDI 4.0 receipt pays (ImpuestosDR; evdeRia.clsMantCFDI40PPD.GrabarDatosImpuestosDRRT40PPD,
-- clsFactura.clsFactura40PPD) in ImpuestoPago40PPD, Nivel 'DR': base, SAT c_Impuesto name and key, c_TipoFactor, rate, amount and
-- percentage. Status row as sp_GrabarDatosComprobante40PPD.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuestosDRRT40PPD(IN Cliente INT, IN NumeroDePago INT, IN Secuencia INT, IN Base DOUBLE,
    IN TipoDeImpuesto CHAR(1), IN impuesto VARCHAR(50), IN TipoFactor VARCHAR(10), IN tasa DOUBLE, IN importe DOUBLE, IN ClaveImpuesto VARCHAR(3),
    IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO ImpuestoPago40PPD (Cliente, NumeroDePago, Nivel, Secuencia, TipoDeImpuesto, Base, Impuesto, TipoFactor, Tasa, Importe, ClaveImpuesto, Porcentaje)
    VALUES (Cliente, NumeroDePago, 'DR', Secuencia, TipoDeImpuesto, Base, impuesto, TipoFactor, tasa, importe, ClaveImpuesto, Porcentaje);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
