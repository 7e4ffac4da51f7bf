-- Adds a foreign currency handed in the payment of a sale (evdeRia.clsMantPagos.GrabarPagoMonedaExtranjera; 022_clsVentas
-- ucCaja.RegistrarVenta, one per currency line of 019's payment dialog, after sp_GrabarPago), as sp_GrabarPagoPorAbonoME does for
-- an instalment: Importe in the currency whose SAT code (AVI011MON.Clave) or, lacking one, number is Moneda, at TipoDeCambio (also
-- the rate of the sale, that 036's payments show), on the payment's row, and its ValorMXN pesos in the total paid. Secuencia is
-- the line's number in the dialog.
-- Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is Secuencia.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPagoMonedaExtranjera(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Secuencia INT, IN Moneda CHAR(3), IN Importe DOUBLE, IN TipoDeCambio DOUBLE, IN ValorMXN DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Secuencia AS Llave, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI025PAG p
    SET p.`Importe en moneda extranjera` = p.`Importe en moneda extranjera` + Importe,
        p.`Tipo de moneda` = (SELECT m.`Tipo de moneda` FROM AVI011MON m
                                WHERE m.Clave = Moneda OR CAST(m.`Tipo de moneda` AS CHAR) = TRIM(Moneda) LIMIT 1),
        p.`Valor de cambio` = TipoDeCambio, p.`Valor de cambio venta` = TipoDeCambio, p.`Total pagado` = p.`Total pagado` + ValorMXN
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion AND p.Consecutivo = Consecutivo;
    IF ROW_COUNT() = 0 THEN
        SELECT 'NOK' AS Resultado, Secuencia AS Llave, 'No existe el pago de la venta' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Secuencia AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
