-- Rewrites the general settings row, or adds it when none exists (evdeRia.clsMantGenerales.RegrabarGenerales).
-- Status row: Resultado 'OK' and the row's Llave, or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarGenerales(IN UtilizarMargenDeUtilidad BOOLEAN, IN PermitirSeleccionarAlmacen BOOLEAN,
    IN ServidorDeCorreoSMTP VARCHAR(255), IN UsuarioDeCorreoSMTP VARCHAR(255), IN PasswordDeCorreoSMTP VARCHAR(255),
    IN PuertoDeCorreoSMTP VARCHAR(255))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE Numero INT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT MIN(g.Llave) INTO Numero FROM AVI001GEN g;
    IF Numero IS NULL THEN
        INSERT INTO AVI001GEN (`Permitir seleccionar almacen`, `Utilizar margen de utilidad`) VALUES (FALSE, FALSE);
        SET Numero = CAST(LAST_INSERT_ID() AS SIGNED);
    END IF;
    UPDATE AVI001GEN g
    SET g.`Permitir seleccionar almacen` = PermitirSeleccionarAlmacen,
        g.`Utilizar margen de utilidad` = UtilizarMargenDeUtilidad,
        g.`Servidor de correo SMTP` = ServidorDeCorreoSMTP,
        g.`Usuario de correo SMTP` = UsuarioDeCorreoSMTP,
        g.`Password de correo SMTP` = PasswordDeCorreoSMTP,
        g.`Puerto de correo SMTP` = PuertoDeCorreoSMTP
    WHERE g.Llave = Numero;
    SELECT 'OK' AS Resultado, Numero AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
