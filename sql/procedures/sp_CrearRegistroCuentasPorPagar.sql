-- Opens a new account payable of a supplier, numbered after the supplier's last one (evdeRia.clsMantCXP.CrearRegistro,
-- jalsaRa.ucCapturaDeProductos on a new capture). Status row: Resultado 'OK' and the account in Llave, or 'NOK' with the
-- message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CrearRegistroCuentasPorPagar(IN Proveedor INT, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Nueva INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT COALESCE(MAX(c.Cuenta), 0) + 1 INTO Nueva FROM AVI045CXP c WHERE c.Proveedor = Proveedor;
    INSERT INTO AVI045CXP (Proveedor, Cuenta, Usuario, `Fecha de actualizacion`)
    VALUES (Proveedor, Nueva, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, Nueva AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
