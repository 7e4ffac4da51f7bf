-- Stores item Id of the web site's opportunities list (elementos de oportunidades) (AVI050OPO); status row Resultado 'OK', or 'NOK' with the
-- message in "Codigo de error" (evdeRia.clsMantProductos, called after spRegistrarQuienesSomosYOportunidadesWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarElementoOportunidadesWeb(IN Id INT, IN Descripcion VARCHAR(256))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI050OPO (Id, Descripcion) VALUES (Id, Descripcion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
