-- Marks the CFDI of a sale (Almacen, Caja, Operacion, Consecutivo) cancelled at the SAT, with the acuse date, the SAT reason
-- key, the kind of cancellation from the acuse and the reason text (evdeRia.clsMantFacturas.CancelarFacturaEmitida; brariLia
-- ucCuentasPorCobrar cancels a paid credit's invoice). Status row: Resultado 'OK', or 'ERROR' with the message in
-- "Codigo de error" (also when no such invoice).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CancelarFacturaEmitida(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN FechaDeAcuse VARCHAR(50), IN ClaveDeCancelacion VARCHAR(2), IN TipoDeCancelacion VARCHAR(100), IN MotivoDeCancelacion VARCHAR(150))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante40 c
    SET c.Cancelada = 1, c.FechaDeAcuse = FechaDeAcuse, c.ClaveDeCancelacion = ClaveDeCancelacion,
        c.TipoDeCancelacion = TipoDeCancelacion, c.MotivoDeCancelacion = MotivoDeCancelacion
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, CONCAT('No existe la factura ', Almacen, '-', Caja, '-', Operacion) AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
