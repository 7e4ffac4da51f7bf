-- Stock of a purchased product in a store (evdeRia.clsMantCXP.ActualizarExistenciaCXP, jalsaRa.ucCapturaDeProductos):
-- MetodoDeImpacto 1 adds Cantidad to the stock, 2 sets the stock to Cantidad (a stock taken as 0 plus the purchase).
-- Status row: Resultado 'OK' / 'NOK' with the error in "Codigo de error"; Llave is the product.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizarExistenciaCXP(IN Almacen INT, IN ProductoLocal VARCHAR(50), IN Cantidad VARCHAR(50),
    IN MetodoDeImpacto INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, ProductoLocal AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI010EXI (Almacen, Producto, Existencia) VALUES (Almacen, ProductoLocal, CAST(Cantidad AS DOUBLE))
    ON DUPLICATE KEY UPDATE Existencia = CASE WHEN MetodoDeImpacto = 2 THEN CAST(Cantidad AS DOUBLE)
                                              ELSE Existencia + CAST(Cantidad AS DOUBLE) END;
    SELECT 'OK' AS Resultado, ProductoLocal AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
