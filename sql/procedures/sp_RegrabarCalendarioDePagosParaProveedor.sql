-- Saves one scheduled payment of a supplier's account (evdeRia.clsMantCXP.RegrabarCalendarioDePagosParaProveedor, jalsaRa
-- ucCapturaDeProductos). Status row: Resultado 'OK' / 'NOK' with the error in "Codigo de error"; Llave is the payment.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarCalendarioDePagosParaProveedor(IN Proveedor INT, IN Cuenta INT, IN NumeroDePago INT,
    IN FechaProgramada CHAR(10), IN ImporteProgramado DOUBLE, IN FormaDePago INT, IN Banco INT, IN NumeroDeOperacion VARCHAR(50),
    IN ImporteDeAbono DOUBLE, IN FechaDeAbono CHAR(10), IN HoraDeAbono CHAR(8), IN Observaciones VARCHAR(254),
    IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDePago AS Llave, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI045CDP (Proveedor, Cuenta, `Numero de pago`, `Fecha programada`, `Importe programado`, `Forma de pago`, Banco,
        `Numero de operacion`, `Importe de abono`, `Fecha de abono`, `Hora de abono`, Observaciones, Usuario, `Fecha de actualizacion`)
    VALUES (Proveedor, Cuenta, NumeroDePago, FechaProgramada, ImporteProgramado, FormaDePago, Banco, NumeroDeOperacion,
        ImporteDeAbono, FechaDeAbono, HoraDeAbono, Observaciones, Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, NumeroDePago AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
