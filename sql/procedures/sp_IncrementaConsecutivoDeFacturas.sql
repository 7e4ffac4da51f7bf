-- Moves the invoice counter of a store once its invoice is stamped (evdeRia.clsMantAlmacenes.IncrementaConsecutivoFacturas,
-- clsFactura). Status row: Resultado 'OK' with the folio taken in Llave, or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_IncrementaConsecutivoDeFacturas(IN Almacen INT, IN Caja INT)
BEGIN
    UPDATE AVI002ALM a SET a.`Consecutivo de facturas` = a.`Consecutivo de facturas` + 1 WHERE a.Almacen = Almacen;
    IF ROW_COUNT() > 0 THEN
        SELECT 'OK' AS Resultado, a.`Consecutivo de facturas` AS Llave, '' AS `Codigo de error` FROM AVI002ALM a WHERE a.Almacen = Almacen;
    ELSE
        SELECT 'NOK' AS Resultado, 0 AS Llave, 'No existe el almacen' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
