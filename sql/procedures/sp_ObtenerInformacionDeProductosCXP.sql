-- The product lines of a supplier's account in order, each with its total (quantity x unit price)
-- (evdeRia.clsMantCXP.ObtenerInformacionDeProductosCXP, jalsaRa.ucCapturaDeProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerInformacionDeProductosCXP(IN Proveedor INT, IN Cuenta INT)
BEGIN
    SELECT d.*, d.Cantidad * d.`Precio unitario` AS Total
    FROM AVI045PCP d
    WHERE d.Proveedor = Proveedor AND d.Cuenta = Cuenta
    ORDER BY d.Secuencia;
END //
DELIMITER ;
