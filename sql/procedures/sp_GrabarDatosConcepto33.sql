-- One concept of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.GrabarDatosConcepto33, clsFactura.clsFactura33). Status row as
-- sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosConcepto33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN ClaveProdServ VARCHAR(8), IN NoIdentificacion VARCHAR(256), IN Cantidad DOUBLE, IN ClaveUnidad VARCHAR(5),
    IN Unidad VARCHAR(50), IN Descripcion VARCHAR(1000), IN ValorUnitario DOUBLE, IN Importe DOUBLE, IN Descuento DOUBLE,
    IN CuentaPredial VARCHAR(150))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO Concepto33 (Almacen, Caja, Operacion, Consecutivo, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad,
        Unidad, Descripcion, ValorUnitario, Importe, Descuento, CuentaPredial)
    VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia, ClaveProdServ, NoIdentificacion, Cantidad, ClaveUnidad,
        Unidad, Descripcion, ValorUnitario, Importe, Descuento, NULLIF(CuentaPredial, ''));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
