-- The taxes of the lines of a supplier's account, by line (evdeRia.clsMantCXP.ObtenerInformacionDeImpuestosPorNotaCXP,
-- jalsaRa.ucCapturaDeProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerInformacionDeImpuestosPorCuentaCXP(IN Proveedor INT, IN Cuenta INT)
BEGIN
    SELECT i.*
    FROM AVI045ICP i
    WHERE i.Proveedor = Proveedor AND i.Cuenta = Cuenta
    ORDER BY i.Secuencia, i.`Tipo de impuesto`, i.Registro;
END //
DELIMITER ;
