-- Saves the web site's privacy notice: the "aviso de privacidad", "datos personales recabados" and "derechos ARCO"
-- texts (seven blocks each, AVI050WEB row Id), and empties their two lists (AVI050DPR, AVI050ARC), which the caller
-- then fills item by item. Status row Resultado 'OK', or 'NOK' with the message in "Codigo de error"
-- (evdeRia.clsMantProductos.RegistrarAvisoDePrivacidadWeb, from aviPaginaWeb.ucPaginaWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarAvisoDePrivacidadWeb(IN Id INT,
    IN ADP1 TEXT, IN ADP2 TEXT, IN ADP3 TEXT, IN ADP4 TEXT, IN ADP5 TEXT, IN ADP6 TEXT, IN ADP7 TEXT,
    IN DPR1 TEXT, IN DPR2 TEXT, IN DPR3 TEXT, IN DPR4 TEXT, IN DPR5 TEXT, IN DPR6 TEXT, IN DPR7 TEXT,
    IN ARCO1 TEXT, IN ARCO2 TEXT, IN ARCO3 TEXT, IN ARCO4 TEXT, IN ARCO5 TEXT, IN ARCO6 TEXT, IN ARCO7 TEXT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT IGNORE INTO AVI050WEB (Id) VALUES (Id);
    UPDATE AVI050WEB w
    SET w.ADP1 = ADP1, w.ADP2 = ADP2, w.ADP3 = ADP3, w.ADP4 = ADP4, w.ADP5 = ADP5, w.ADP6 = ADP6, w.ADP7 = ADP7,
        w.DPR1 = DPR1, w.DPR2 = DPR2, w.DPR3 = DPR3, w.DPR4 = DPR4, w.DPR5 = DPR5, w.DPR6 = DPR6, w.DPR7 = DPR7,
        w.ARCO1 = ARCO1, w.ARCO2 = ARCO2, w.ARCO3 = ARCO3, w.ARCO4 = ARCO4, w.ARCO5 = ARCO5, w.ARCO6 = ARCO6, w.ARCO7 = ARCO7
    WHERE w.Id = Id;
    DELETE FROM AVI050DPR;
    DELETE FROM AVI050ARC;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
