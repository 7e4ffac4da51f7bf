-- Deletes a supplier's account with its products, taxes and payment calendar (evdeRia.clsMantCXP.BorrarCuentaCXP, jalsaRa
-- ucCapturaDeProductos when a capture is abandoned). Status row: Resultado 'OK' / 'NOK' with the error in
-- "Codigo de error"; Llave is the account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCuentaCXP(IN Proveedor INT, IN Cuenta INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE c FROM AVI045CDP c WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
    DELETE i FROM AVI045ICP i WHERE i.Proveedor = Proveedor AND i.Cuenta = Cuenta;
    DELETE d FROM AVI045PCP d WHERE d.Proveedor = Proveedor AND d.Cuenta = Cuenta;
    DELETE x FROM AVI045CXP x WHERE x.Proveedor = Proveedor AND x.Cuenta = Cuenta;
    SELECT 'OK' AS Resultado, Cuenta AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
