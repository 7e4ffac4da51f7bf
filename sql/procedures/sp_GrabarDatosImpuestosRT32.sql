-- One tax of a concept of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.GrabarDatosImpuestosRT32, clsFactura.GenerarCFDI3_2):
-- TipoDeImpuesto R (rate 0) or T with its rate. Status row as sp_GrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuestosRT32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN SecuenciaRT INT, IN TipoDeImpuesto VARCHAR(1), IN impuesto VARCHAR(50), IN tasa DOUBLE, IN importe DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO ImpuestoRT32 (Almacen, Caja, Operacion, Consecutivo, Secuencia, SecuenciaRT, TipoDeImpuesto, impuesto, tasa, importe)
    VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia, SecuenciaRT, TipoDeImpuesto, impuesto, tasa, importe);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
