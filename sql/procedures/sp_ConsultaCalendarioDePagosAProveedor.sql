-- The payment calendar of a supplier's account with the names of the form of payment and bank
-- (evdeRia.clsMantCXP.ObtenerInformacionDePagosCXP, jalsaRa.ucCapturaDeProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCalendarioDePagosAProveedor(IN Proveedor INT, IN Cuenta INT)
BEGIN
    SELECT c.*, f.Descripcion AS FormaDePagoDescripcion, b.Descripcion AS BancoDescripcion
    FROM AVI045CDP c
    LEFT JOIN AVI014FDP f ON f.FormaDePago = c.`Forma de pago`
    LEFT JOIN AVI012BAN b ON b.Banco = c.Banco
    WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta
    ORDER BY c.`Numero de pago`;
END //
DELIMITER ;
