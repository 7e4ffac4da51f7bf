-- Applies a credit note (evdeRia.clsMantNotasDeCredito.AplicarNotaDeCredito): marks it used, with the sale it went to (Almacen,
-- Caja, Operacion), all 0 when aviNotaDeCredito pays it out as a cash voucher. A note that does not exist, is cancelled or
-- was applied already stays as it is. Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AplicarNotaDeCredito(IN NotaDeCredito INT, IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    UPDATE AVI027NDC n SET n.`Nota aplicada` = TRUE, n.`Almacen de aplicacion` = Almacen, n.`Caja de aplicacion` = Caja,
        n.`Operacion de aplicacion` = Operacion
    WHERE n.`Nota de credito` = NotaDeCredito AND NOT n.`Nota cancelada` AND NOT n.`Nota aplicada`;
    IF ROW_COUNT() > 0 THEN
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    ELSE
        SELECT 'NOK' AS Resultado, 'La nota de credito no existe, esta cancelada o ya estaba aplicada' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
