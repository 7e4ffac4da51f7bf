-- The InformacionGlobal of a global CFDI 4.0 of a sale (evdeRia.clsMantCFDI40.GrabarInformacionGlobal40, clsFactura). Status row as
-- sp_GrabarDatosComprobante40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarInformacionGlobal40(IN Almacen INT,
    IN Caja INT,
    IN Operacion BIGINT,
    IN Consecutivo INT,
    IN Periodicidad VARCHAR(2),
    IN Meses VARCHAR(2),
    IN `Año` VARCHAR(4))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40 c SET c.Periodicidad = Periodicidad, c.Meses = Meses, c.`Año` = `Año`
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
