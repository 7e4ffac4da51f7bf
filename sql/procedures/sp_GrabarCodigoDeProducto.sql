-- Registers a new product code with no other data yet (evdeRia.clsMantProductos.GrabarCodigoDeProducto, through quabeLio's
-- frmGrabaEnSP); the screen saves the rest with sp_RegrabarProducto. Status row: Resultado 'OK', or 'ERROR' with
-- the reason in "Codigo de error"; Llave is the product.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCodigoDeProducto(IN Producto VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI010PRO (Producto) VALUES (TRIM(Producto));
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
