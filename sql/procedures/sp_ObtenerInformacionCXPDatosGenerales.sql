-- The general data, totals and payment plan of a supplier's account (evdeRia.clsMantCXP.ObtenerInformacionDatosGenerales,
-- jalsaRa.ucCapturaDeProductos when it shows or modifies an account).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerInformacionCXPDatosGenerales(IN Proveedor INT, IN Cuenta INT)
BEGIN
    SELECT c.*
    FROM AVI045CXP c
    WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
END //
DELIMITER ;
