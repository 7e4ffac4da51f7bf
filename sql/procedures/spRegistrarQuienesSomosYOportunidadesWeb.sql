-- Saves the web site's "quiénes somos" and "oportunidades" texts (seven blocks each, AVI050WEB row Id) and empties
-- the opportunities list (AVI050OPO), which the caller then fills with spRegistrarElementoOportunidadesWeb.
-- Status row Resultado 'OK', or 'NOK' with the message in "Codigo de error" (evdeRia.clsMantProductos
-- .RegistrarQuienesSomosYOportunidadesWeb, from aviPaginaWeb.ucPaginaWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarQuienesSomosYOportunidadesWeb(IN Id INT,
    IN QS1 TEXT, IN QS2 TEXT, IN QS3 TEXT, IN QS4 TEXT, IN QS5 TEXT, IN QS6 TEXT, IN QS7 TEXT,
    IN Opo1 TEXT, IN Opo2 TEXT, IN Opo3 TEXT, IN Opo4 TEXT, IN Opo5 TEXT, IN Opo6 TEXT, IN Opo7 TEXT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT IGNORE INTO AVI050WEB (Id) VALUES (Id);
    UPDATE AVI050WEB w
    SET w.QS1 = QS1, w.QS2 = QS2, w.QS3 = QS3, w.QS4 = QS4, w.QS5 = QS5, w.QS6 = QS6, w.QS7 = QS7,
        w.Opo1 = Opo1, w.Opo2 = Opo2, w.Opo3 = Opo3, w.Opo4 = Opo4, w.Opo5 = Opo5, w.Opo6 = Opo6, w.Opo7 = Opo7
    WHERE w.Id = Id;
    DELETE FROM AVI050OPO;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
