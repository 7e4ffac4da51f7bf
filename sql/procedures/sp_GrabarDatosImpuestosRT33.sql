-- One tax of a concept of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.GrabarDatosImpuestosRT33, clsFactura.clsFactura33): TipoDeImpuesto
-- R or T. Status row as sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuestosRT33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN Base DOUBLE, IN TipoDeImpuesto VARCHAR(1), IN impuesto VARCHAR(50), IN TipoFactor VARCHAR(10), IN tasa DOUBLE,
    IN importe DOUBLE, IN ClaveImpuesto VARCHAR(3), IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO ImpuestoRT33 (Almacen, Caja, Operacion, Consecutivo, Secuencia, Base, TipoDeImpuesto, impuesto, TipoFactor, tasa, importe,
        ClaveImpuesto, Porcentaje)
    VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia, Base, TipoDeImpuesto, impuesto, TipoFactor, tasa, importe,
        ClaveImpuesto, Porcentaje);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
