-- Changes a bank's data, user and date (evdeRia.clsMantBancos.RegrabarDatosBanco).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the bank.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarBanco(IN Banco INT, IN Descripcion VARCHAR(40), IN RequiereValidacionLocal BOOLEAN, IN Direccion VARCHAR(60),
    IN Telefono1 VARCHAR(15), IN ExtensionTelefono1 INT, IN Telefono2 VARCHAR(15), IN ExtensionTelefono2 INT,
    IN Telefono3 VARCHAR(15), IN ExtensionTelefono3 INT, IN Fax VARCHAR(15),
    IN Contacto1 VARCHAR(60), IN Contacto2 VARCHAR(60), IN Contacto3 VARCHAR(60), IN Contacto4 VARCHAR(60),
    IN CorreoElectronico VARCHAR(60), IN PaginaWeb VARCHAR(60), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Banco AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI012BAN b WHERE b.Banco = Banco) THEN
        SELECT 'ERROR' AS Resultado, Banco AS Llave, 'El banco no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI012BAN b
        SET b.Descripcion = Descripcion, b.`Requiere validacion local` = RequiereValidacionLocal, b.Direccion = Direccion,
            b.`Telefono 1` = Telefono1, b.`Extension telefono 1` = ExtensionTelefono1,
            b.`Telefono 2` = Telefono2, b.`Extension telefono 2` = ExtensionTelefono2,
            b.`Telefono 3` = Telefono3, b.`Extension telefono 3` = ExtensionTelefono3, b.Fax = Fax,
            b.`Contacto 1` = Contacto1, b.`Contacto 2` = Contacto2, b.`Contacto 3` = Contacto3, b.`Contacto 4` = Contacto4,
            b.`Correo electronico` = CorreoElectronico, b.`Pagina web` = PaginaWeb, b.Usuario = Usuario,
            b.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE b.Banco = Banco;
        SELECT 'OK' AS Resultado, Banco AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
