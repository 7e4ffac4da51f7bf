-- One concept of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.GrabarDatosConceptos32, clsFactura.GenerarCFDI3_2). Status row as
-- sp_GrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosConceptos32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN cantidad DOUBLE, IN unidad VARCHAR(50), IN noIdentificacion VARCHAR(256), IN descripcion VARCHAR(500),
    IN valorUnitario DOUBLE, IN importe DOUBLE, IN cuentaPredial VARCHAR(256))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO Concepto32 (Almacen, Caja, Operacion, Consecutivo, Secuencia, cantidad, unidad, noIdentificacion, descripcion,
        valorUnitario, importe, cuentaPredial)
    VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia, cantidad, unidad, noIdentificacion, descripcion,
        valorUnitario, importe, NULLIF(cuentaPredial, ''));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
