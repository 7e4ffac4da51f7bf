-- Undoes a payment made on a scheduled supplier payment (evdeRia.clsMantCXP.RestaurarPagoDeUnaCuentaDeUnProveedor, jalsaRa
-- ucCuentasPorPagar): the instalment is left as scheduled, with nothing paid. Status row: Resultado 'OK', or 'NOK' (no such
-- scheduled payment, or the error in "Codigo de error"); Llave is the payment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RestaurarPagoDeUnaCuentaDeUnProveedor(IN Proveedor INT, IN Cuenta INT, IN NumeroDePago INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDePago AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI045CDP c
                   WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta AND c.`Numero de pago` = NumeroDePago) THEN
        SELECT 'NOK' AS Resultado, NumeroDePago AS Llave, 'No existe el pago programado' AS `Codigo de error`;
    ELSE
        UPDATE AVI045CDP c
        SET c.`Forma de pago` = NULL, c.Banco = NULL, c.`Numero de operacion` = NULL, c.`Importe de abono` = 0,
            c.`Fecha de abono` = NULL, c.`Hora de abono` = NULL, c.Observaciones = NULL
        WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta AND c.`Numero de pago` = NumeroDePago;
        SELECT 'OK' AS Resultado, NumeroDePago AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
