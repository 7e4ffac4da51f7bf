-- Moves the credit-note counter of a store once its note is stamped (evdeRia.clsMantAlmacenes.IncrementaConsecutivoNotasDeCredito, clsFactura
-- clsNotaDeCredito40). Status row: Resultado 'OK' with the folio taken in Llave, or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_IncrementaConsecutivoDeNotasDeCredito(IN Almacen INT, IN Caja INT)
BEGIN
    UPDATE AVI002ALM a SET a.`Consecutivo de notas de credito` = a.`Consecutivo de notas de credito` + 1 WHERE a.Almacen = Almacen;
    IF ROW_COUNT() > 0 THEN
        SELECT 'OK' AS Resultado, a.`Consecutivo de notas de credito` AS Llave, '' AS `Codigo de error` FROM AVI002ALM a WHERE a.Almacen = Almacen;
    ELSE
        SELECT 'NOK' AS Resultado, 0 AS Llave, 'No existe el almacen' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
