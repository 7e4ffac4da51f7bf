-- The folio and series the next payment receipt of a store takes (evdeRia.clsMantAlmacenes.ConsecutivoComplementoDePagoNivelAlmacen,
-- clsFactura 33PPD / 40PPD); the counter moves only when the receipt is stamped (sp_IncrementaConsecutivoDeComplementoDePago).
-- Status row: Resultado 'OK' with the folio in Llave and the series in Serie, or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsecutivoDeComplementoDePagoNivelAlmacen(IN Almacen INT, IN Caja INT)
BEGIN
    IF EXISTS (SELECT 1 FROM AVI002ALM a WHERE a.Almacen = Almacen) THEN
        SELECT 'OK' AS Resultado, a.`Consecutivo de complementos de pago` + 1 AS Llave, COALESCE(a.`Letra de complementos de pago`, '') AS Serie,
               '' AS `Codigo de error`
        FROM AVI002ALM a WHERE a.Almacen = Almacen;
    ELSE
        SELECT 'NOK' AS Resultado, 0 AS Llave, '' AS Serie, 'No existe el almacen' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
