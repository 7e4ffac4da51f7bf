-- Changes a tax's type, name, description, percentage, user and date (evdeRia.clsMantImpuestos.RegrabarDatosImpuesto).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the tax. Its SAT key comes by the
-- new name, as in sp_GrabarDatosImpuesto; a name that the SAT doesn't hold leaves it without one.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosImpuesto(IN Llave INT, IN TipoDeImpuesto CHAR(1), IN Impuesto VARCHAR(50), IN Descripcion VARCHAR(50),
    IN Porcentaje DOUBLE, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Llave AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI015IMP i WHERE i.Llave = Llave) THEN
        SELECT 'ERROR' AS Resultado, Llave AS Llave, 'El impuesto no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI015IMP i
        SET i.`Tipo de impuesto` = TipoDeImpuesto, i.Impuesto = Impuesto, i.Descripcion = Descripcion, i.Porcentaje = Porcentaje,
            i.Usuario = Usuario, i.`Fecha de actualizacion` = FechaDeActualizacion,
            i.ClaveImpuesto = (SELECT t.Impuesto FROM SAT.SATTasaOCuota t WHERE t.Nombre = TRIM(Impuesto) LIMIT 1)
        WHERE i.Llave = Llave;
        SELECT 'OK' AS Resultado, Llave AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
