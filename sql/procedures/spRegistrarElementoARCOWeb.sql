-- Stores item Id of the web site's ARCO rights list (elementos de derechos ARCO) (AVI050ARC); status row Resultado 'OK', or 'NOK' with the
-- message in "Codigo de error" (evdeRia.clsMantProductos, called after spRegistrarAvisoDePrivacidadWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarElementoARCOWeb(IN Id INT, IN Descripcion VARCHAR(256))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI050ARC (Id, Descripcion) VALUES (Id, Descripcion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
