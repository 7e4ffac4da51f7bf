-- The general settings row (evdeRia.clsMantGenerales.ConsultaDatosGenerales); no row while none has been saved.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosGenerales()
BEGIN
    SELECT g.Llave, g.`Permitir seleccionar almacen`, g.`Utilizar margen de utilidad`, g.`Servidor de correo SMTP`,
           g.`Usuario de correo SMTP`, g.`Password de correo SMTP`, g.`Puerto de correo SMTP`
    FROM AVI001GEN g
    ORDER BY g.Llave
    LIMIT 1;
END //
DELIMITER ;
