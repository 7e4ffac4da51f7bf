-- Saves one tax of a line of a supplier's invoice (evdeRia.clsMantCXP.RegistrarImpuestosCXP, jalsaRa.ucCapturaDeProductos,
-- from the invoice's CFDI). Status row: Resultado 'OK' / 'NOK' with the error in "Codigo de error"; Llave is the line.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegistrarImpuestoCXP(IN Proveedor INT, IN Cuenta INT, IN Secuencia INT, IN Registro INT,
    IN TipoDeImpuesto VARCHAR(1), IN Impuesto CHAR(50), IN Tasa DOUBLE, IN Importe DOUBLE, IN Base DOUBLE, IN TipoFactor VARCHAR(10),
    IN ClaveImpuesto VARCHAR(3), IN Porcentaje INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Secuencia AS Llave, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI045ICP (Proveedor, Cuenta, `Tipo de impuesto`, Secuencia, Registro, Impuesto, Tasa, Importe, Base, TipoFactor,
        ClaveImpuesto, Porcentaje)
    VALUES (Proveedor, Cuenta, TipoDeImpuesto, Secuencia, Registro, TRIM(Impuesto), Tasa, Importe, Base, TipoFactor, ClaveImpuesto,
        Porcentaje);
    SELECT 'OK' AS Resultado, Secuencia AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
