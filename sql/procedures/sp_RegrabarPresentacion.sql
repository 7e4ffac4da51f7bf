-- Changes a presentation's description, flags, user and date (evdeRia.clsMantPresentaciones.RegrabarDatosPresentacion).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the presentation.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarPresentacion(IN Presentacion INT, IN Descripcion VARCHAR(60), IN PermiteFracciones BOOLEAN,
    IN PermitirCambiarCantidadDeProducto BOOLEAN, IN PermitirCambiarImporteDelProducto BOOLEAN,
    IN PermitirCambiarDescripcionDelProducto BOOLEAN, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Presentacion AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI009PRE p WHERE p.Presentacion = Presentacion) THEN
        SELECT 'ERROR' AS Resultado, Presentacion AS Llave, 'La presentacion no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI009PRE p
        SET p.Descripcion = Descripcion, p.`Permite fracciones` = PermiteFracciones,
            p.`Permitir cambiar cantidad de producto` = PermitirCambiarCantidadDeProducto,
            p.`Permitir cambiar importe del producto` = PermitirCambiarImporteDelProducto,
            p.`Permitir cambiar descripcion del producto` = PermitirCambiarDescripcionDelProducto,
            p.Usuario = Usuario, p.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE p.Presentacion = Presentacion;
        SELECT 'OK' AS Resultado, Presentacion AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
