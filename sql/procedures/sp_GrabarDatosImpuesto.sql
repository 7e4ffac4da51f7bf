-- Adds a tax; the database gives the key. Status row: Resultado 'OK' and the new key in Llave,
-- or 'ERROR' with the message in "Codigo de error" (evdeRia.clsMantImpuestos.GrabarDatosImpuesto). Its SAT key (c_Impuesto:
-- 001 ISR, 002 IVA, 003 IEPS) comes by its name from the SAT's rates (SATTasaOCuota); none when no SAT tax has that name.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosImpuesto(IN TipoDeImpuesto CHAR(1), IN Impuesto VARCHAR(50), IN Descripcion VARCHAR(50),
    IN Porcentaje DOUBLE, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI015IMP (`Tipo de impuesto`, Impuesto, Descripcion, Porcentaje, Usuario, `Fecha de actualizacion`, ClaveImpuesto)
    VALUES (TipoDeImpuesto, Impuesto, Descripcion, Porcentaje, Usuario, FechaDeActualizacion,
            (SELECT t.Impuesto FROM SAT.SATTasaOCuota t WHERE t.Nombre = TRIM(Impuesto) LIMIT 1));
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
