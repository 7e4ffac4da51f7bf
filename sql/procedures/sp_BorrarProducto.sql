-- Deletes a product with its prices and taxes per list, its stock, kit and serial numbers (evdeRia.clsMantProductos.
-- BorrarProductos, quabeLio's product screen). Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarProducto(IN Producto VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI010PRO p WHERE p.Producto = TRIM(Producto)) THEN
        SELECT 'ERROR' AS Resultado, Producto AS Llave, 'El producto no existe' AS `Codigo de error`;
    ELSE
        START TRANSACTION;
        DELETE FROM AVI010PLI WHERE AVI010PLI.Producto = TRIM(Producto);
        DELETE FROM AVI010PLP WHERE AVI010PLP.Producto = TRIM(Producto);
        DELETE FROM AVI010EXI WHERE AVI010EXI.Producto = TRIM(Producto);
        DELETE FROM AVI010KIT WHERE AVI010KIT.Producto = TRIM(Producto);
        DELETE FROM AVI010SER WHERE AVI010SER.Producto = TRIM(Producto);
        DELETE FROM AVI010PRO WHERE AVI010PRO.Producto = TRIM(Producto);
        COMMIT;
        SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
