-- The fiscal regimes of the issuer of a CFDI 3.2 of a sale, joined by commas (evdeRia.clsMantCFDI32.RegrabarDatosEmisorRF32,
-- clsFactura). Status row as sp_RegrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisorRF32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Regimen VARCHAR(4000))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante32 c
    SET c.Regimen = Regimen
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
