-- Saves the web site's four special products (AVI050WEB row Id) and who set them; an empty place is NULL.
-- Status row Resultado 'OK', or 'NOK' with the message in "Codigo de error" (evdeRia.clsMantProductos
-- .RegistrarProductosEspecialesWeb, from aviPaginaWeb.ucPaginaWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarProductosEspecialesWeb(IN Id INT, IN Producto1 VARCHAR(50), IN Producto2 VARCHAR(50),
    IN Producto3 VARCHAR(50), IN Producto4 VARCHAR(50), IN Usuario VARCHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT IGNORE INTO AVI050WEB (Id) VALUES (Id);
    UPDATE AVI050WEB w
    SET w.Producto1 = Producto1, w.Producto2 = Producto2, w.Producto3 = Producto3, w.Producto4 = Producto4,
        w.Usuario = Usuario, w.`Fecha de actualizacion` = CURDATE()
    WHERE w.Id = Id;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
