-- The payment calendar of one supplier's account, in payment-number order (evdeRia.clsMantCXP.ConsultaPagosXCuenta,
-- fendaRex.ucCXPDiaria: finds the clicked instalment and refuses to skip an unpaid one).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaPagosXCuenta(IN Proveedor INT, IN Cuenta INT)
BEGIN
    SELECT c.*
    FROM AVI045CDP c
    WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta
    ORDER BY c.`Numero de pago`;
END //
DELIMITER ;
