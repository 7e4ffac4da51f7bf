-- Adds a presentation; the database gives the number. Status row: Resultado 'OK' and the new number in Llave,
-- or 'ERROR' with the message in "Codigo de error" (evdeRia.clsMantPresentaciones.GrabarDatosPresentacion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPresentacion(IN Descripcion VARCHAR(60), IN PermiteFracciones BOOLEAN,
    IN PermitirCambiarCantidadDeProducto BOOLEAN, IN PermitirCambiarImporteDelProducto BOOLEAN,
    IN PermitirCambiarDescripcionDelProducto BOOLEAN, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI009PRE (Descripcion, `Permite fracciones`, `Permitir cambiar cantidad de producto`,
        `Permitir cambiar importe del producto`, `Permitir cambiar descripcion del producto`, Usuario, `Fecha de actualizacion`)
    VALUES (Descripcion, PermiteFracciones, PermitirCambiarCantidadDeProducto, PermitirCambiarImporteDelProducto,
        PermitirCambiarDescripcionDelProducto, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
