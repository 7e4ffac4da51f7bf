-- Replaces (or, with no photo, removes) a product's photo and its file extension (evdeRia.clsMantProductos.
-- RegrabarFotografia, through quabeLio's frmGrabaEnSP). Status row: Resultado 'OK', or 'ERROR' with the reason in
-- "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarFotografia(IN Producto VARCHAR(50), IN Fotografia LONGBLOB, IN ExtensionDeLaFoto VARCHAR(4))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI010PRO p SET p.Fotografia = Fotografia, p.`Extension de la foto` = ExtensionDeLaFoto
    WHERE p.Producto = TRIM(Producto);
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
