-- Deletes the delivery address of a sale (evdeRia.clsMantOpCaja.BorrarDomicilioDeEntrega, from clsImprimirNota's
-- frmDomicilioDeEntrega). Status row: Resultado 'OK', or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE spBorrarDomicilioDeEntrega(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE d FROM AVI028DDE d WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
