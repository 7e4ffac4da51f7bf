-- Records how a scheduled supplier payment was paid (evdeRia.clsMantCXP.RegrabarPagoRealizado, from clsCapturarPagoCXP.ucCapturaDePagoCXP).
-- Status row: Resultado 'OK', or 'NOK' (no such scheduled payment, or an error in "Codigo de error"); Llave is the payment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarPagoRealizado(IN Proveedor INT, IN Cuenta INT, IN NumeroDePago INT, IN FormaDePago INT,
    IN Banco INT, IN NumeroDeOperacion VARCHAR(50), IN ImporteDeAbono DOUBLE, IN FechaDeAbono CHAR(10), IN HoraDeAbono CHAR(8),
    IN Observaciones VARCHAR(254), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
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
        SET c.`Forma de pago` = FormaDePago, c.Banco = Banco, c.`Numero de operacion` = NumeroDeOperacion,
            c.`Importe de abono` = ImporteDeAbono, c.`Fecha de abono` = FechaDeAbono, c.`Hora de abono` = HoraDeAbono,
            c.Observaciones = Observaciones, c.Usuario = Usuario, c.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta AND c.`Numero de pago` = NumeroDePago;
        SELECT 'OK' AS Resultado, NumeroDePago AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
