-- The folio and series the next credit note of a store takes (evdeRia.clsMantAlmacenes.ConsecutivoNotasDeCreditoNivelAlmacen, clsFactura
-- clsNotaDeCredito40); the store's counter moves only when the note is stamped (sp_IncrementaConsecutivoDeNotasDeCredito). Status row:
-- Resultado 'OK' with the folio in Llave and the series in Serie, or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsecutivoDeNotaDeCreditoNivelAlmacen(IN Almacen INT, IN Caja INT)
BEGIN
    IF EXISTS (SELECT 1 FROM AVI002ALM a WHERE a.Almacen = Almacen) THEN
        SELECT 'OK' AS Resultado, a.`Consecutivo de notas de credito` + 1 AS Llave, COALESCE(a.`Letra de notas de credito`, '') AS Serie,
               '' AS `Codigo de error`
        FROM AVI002ALM a WHERE a.Almacen = Almacen;
    ELSE
        SELECT 'NOK' AS Resultado, 0 AS Llave, '' AS Serie, 'No existe el almacen' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
