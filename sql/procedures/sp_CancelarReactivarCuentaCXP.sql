-- Cancels (Estatus 1) or reactivates (Estatus 0) a supplier's account (evdeRia.clsMantCXP.CancelarReactivarCuentaCXP,
-- jalsaRa.ucCuentasPorPagar). Status row: Resultado 'OK', or 'NOK' (no such account, another Estatus, or the error in
-- "Codigo de error"); Llave is the account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CancelarReactivarCuentaCXP(IN Proveedor INT, IN Cuenta INT, IN Estatus INT, IN Usuario VARCHAR(15),
    IN FechaDeActualizacion CHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF Estatus NOT IN (0, 1) THEN
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, 'Estatus desconocido' AS `Codigo de error`;
    ELSEIF NOT EXISTS (SELECT 1 FROM AVI045CXP c WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta) THEN
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, 'No existe la cuenta por pagar' AS `Codigo de error`;
    ELSE
        UPDATE AVI045CXP c SET c.Estatus = Estatus, c.Usuario = Usuario, c.`Fecha de actualizacion` = TRIM(FechaDeActualizacion)
        WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
        SELECT 'OK' AS Resultado, Cuenta AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
