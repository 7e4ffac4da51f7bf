-- Deletes a tax (evdeRia.clsMantImpuestos.BorrarDatosImpuesto). Status row: Resultado 'OK', or 'ERROR' with
-- the reason in "Codigo de error" (no such tax, or rows of other tables still use it); Llave is the tax.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarDatosImpuesto(IN Llave INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Llave AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE i FROM AVI015IMP i WHERE i.Llave = Llave;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Llave AS Llave, 'El impuesto no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Llave AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
