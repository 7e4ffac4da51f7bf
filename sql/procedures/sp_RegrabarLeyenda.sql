-- Changes a legend's title, user and date and drops its lines, which the caller then writes again one by one
-- through sp_ActualizarDatosLeyenda (evdeRia.clsMantLeyendas.RegrabarLeyenda). Status row: Resultado 'OK',
-- or 'NOK' with the reason in "Codigo de error"; Llave is the legend.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarLeyenda(IN Leyenda INT, IN Descripcion VARCHAR(60), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Leyenda AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI021LEY l WHERE l.Leyenda = Leyenda) THEN
        SELECT 'NOK' AS Resultado, Leyenda AS Llave, 'La leyenda no existe' AS `Codigo de error`;
    ELSE
        START TRANSACTION;
        UPDATE AVI021LEY l
        SET l.Descripcion = Descripcion, l.Usuario = Usuario, l.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE l.Leyenda = Leyenda;
        DELETE r FROM AVI021REN r WHERE r.Leyenda = Leyenda;
        COMMIT;
        SELECT 'OK' AS Resultado, Leyenda AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
