-- Deletes the payment calendar of a supplier's account before it is saved again (evdeRia.clsMantCXP.
-- BorrarCalendarioDePagosParaProveedor, jalsaRa.ucCapturaDeProductos). Status row: Resultado 'OK'; Llave is the account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCalendarioDePagosParaProveedor(IN Proveedor INT, IN Cuenta INT)
BEGIN
    DELETE c FROM AVI045CDP c WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
    SELECT 'OK' AS Resultado, Cuenta AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
