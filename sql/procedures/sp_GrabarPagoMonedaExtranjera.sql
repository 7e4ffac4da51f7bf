-- Records a foreign currency handed in the payment of a sale (evdeRia.clsMantPagos.GrabarPagoMonedaExtranjera; clsVentas
-- ucCaja.RegistrarVenta, one per currency line of clsCapturarPago's payment dialog, after sp_GrabarPago, which took the pesos of them all):
-- line Secuencia of the payment (AVI025PME), Importe in the currency whose SAT code (AVI011MON.Clave) or, lacking one, number
-- is Moneda, at TipoDeCambio, worth ValorMXN pesos. A line recorded again replaces the one it had.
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
    IF NOT EXISTS (SELECT 1 FROM AVI025PAG p WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion
                                                AND p.Consecutivo = Consecutivo) THEN
        SELECT 'NOK' AS Resultado, Secuencia AS Llave, 'No existe el pago de la venta' AS `Codigo de error`;
    ELSE
        REPLACE INTO AVI025PME (Almacen, Caja, Operacion, Consecutivo, Secuencia, `Tipo de moneda`, Importe, `Valor de cambio`, ValorMXN)
        VALUES (Almacen, Caja, Operacion, Consecutivo, Secuencia,
                (SELECT m.`Tipo de moneda` FROM AVI011MON m WHERE m.Clave = Moneda OR CAST(m.`Tipo de moneda` AS CHAR) = TRIM(Moneda) LIMIT 1),
                Importe, TipoDeCambio, ValorMXN);
        SELECT 'OK' AS Resultado, Secuencia AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
