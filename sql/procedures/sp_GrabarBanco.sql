-- Adds a bank; the database gives the number (the Banco sent, 0, is not used). Status row: Resultado 'OK' and
-- the new number in Llave, or 'ERROR' with the message in "Codigo de error" (evdeRia.clsMantBancos.GrabarDatosBanco).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarBanco(IN Banco INT, IN Descripcion VARCHAR(40), IN RequiereValidacionLocal BOOLEAN, IN Direccion VARCHAR(60),
    IN Telefono1 VARCHAR(15), IN ExtensionTelefono1 INT, IN Telefono2 VARCHAR(15), IN ExtensionTelefono2 INT,
    IN Telefono3 VARCHAR(15), IN ExtensionTelefono3 INT, IN Fax VARCHAR(15),
    IN Contacto1 VARCHAR(60), IN Contacto2 VARCHAR(60), IN Contacto3 VARCHAR(60), IN Contacto4 VARCHAR(60),
    IN CorreoElectronico VARCHAR(60), IN PaginaWeb VARCHAR(60), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI012BAN (Descripcion, `Requiere validacion local`, Direccion, `Telefono 1`, `Extension telefono 1`,
        `Telefono 2`, `Extension telefono 2`, `Telefono 3`, `Extension telefono 3`, Fax, `Contacto 1`, `Contacto 2`,
        `Contacto 3`, `Contacto 4`, `Correo electronico`, `Pagina web`, Usuario, `Fecha de actualizacion`)
    VALUES (Descripcion, RequiereValidacionLocal, Direccion, Telefono1, ExtensionTelefono1, Telefono2, ExtensionTelefono2,
        Telefono3, ExtensionTelefono3, Fax, Contacto1, Contacto2, Contacto3, Contacto4, CorreoElectronico, PaginaWeb,
        Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
