-- Changes a family's description, notes, user and date (evdeRia.clsMantFamilias.RegrabarDatosFamilia).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the family.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarFamilias(IN Departamento INT, IN Familia INT, IN Descripcion VARCHAR(60), IN Observaciones VARCHAR(100),
                                                IN ActualizadoPor VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Familia AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI008FAM f WHERE f.Departamento = Departamento AND f.Familia = Familia) THEN
        SELECT 'ERROR' AS Resultado, Familia AS Llave, 'La familia no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI008FAM f
        SET f.Descripcion = Descripcion, f.Observaciones = Observaciones, f.Usuario = ActualizadoPor,
            f.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE f.Departamento = Departamento AND f.Familia = Familia;
        SELECT 'OK' AS Resultado, Familia AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
