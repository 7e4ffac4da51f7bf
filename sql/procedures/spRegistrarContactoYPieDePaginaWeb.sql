-- Saves the web site's contact and footer details (AVI050WEB row Id). Status row Resultado 'OK', or 'NOK' with the
-- message in "Codigo de error" (evdeRia.clsMantProductos.RegistrarContactoYPieDePaginaWeb, from aviPaginaWeb).
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegistrarContactoYPieDePaginaWeb(IN Id INT, IN Domicilio VARCHAR(256), IN Colonia VARCHAR(256),
    IN Municipio VARCHAR(60), IN Estado VARCHAR(50), IN Pais VARCHAR(100), IN CodigoDePaisWA VARCHAR(5), IN WhatsApp VARCHAR(15),
    IN Telefono1 VARCHAR(15), IN Telefono2 VARCHAR(15), IN Facebook VARCHAR(256), IN Twitter VARCHAR(256),
    IN GooglePlus VARCHAR(256), IN mailto VARCHAR(256), IN UbicacionGoogleMaps TEXT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT IGNORE INTO AVI050WEB (Id) VALUES (Id);
    UPDATE AVI050WEB w
    SET w.Domicilio = Domicilio, w.Colonia = Colonia, w.Municipio = Municipio, w.Estado = Estado, w.Pais = Pais,
        w.CodigoDePaisWA = CodigoDePaisWA, w.WhatsApp = WhatsApp, w.Telefono1 = Telefono1, w.Telefono2 = Telefono2,
        w.Facebook = Facebook, w.Twitter = Twitter, w.GooglePlus = GooglePlus, w.mailto = mailto,
        w.UbicacionGoogleMaps = UbicacionGoogleMaps
    WHERE w.Id = Id;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
