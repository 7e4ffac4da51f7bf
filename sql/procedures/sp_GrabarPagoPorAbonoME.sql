-- Adds the foreign currency handed for an instalment (evdeRia.clsMantPagos.GrabarPagoPorAbonoME; syroLia.ucCXCDiaria, after
-- sp_GrabarPagoPorAbonoAlCredito, one per currency line of clsCapturarPago's payment dialog): the next line of the instalment's payment
-- (AVI025PME), Importe in the currency whose SAT code (AVI011MON.Clave) or, lacking one, number is Moneda, at TipoDeCambio,
-- worth ValorMXN pesos, which the payment row adds to its foreign currency and total paid, as the register's sale keeps them;
-- the payment's change and the instalment's paid amount follow.
-- Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the instalment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPagoPorAbonoME(IN Credito INT, IN NumeroDeAbono INT, IN Moneda CHAR(3), IN Importe DOUBLE,
    IN TipoDeCambio DOUBLE, IN ValorMXN DOUBLE)
BEGIN
    DECLARE vAlmacen INT;
    DECLARE vCaja INT;
    DECLARE vOperacion BIGINT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT b.Almacen, b.Caja, b.Operacion INTO vAlmacen, vCaja, vOperacion
    FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono LIMIT 1;
    IF NOT EXISTS (SELECT 1 FROM AVI025PAG x WHERE x.Almacen = vAlmacen AND x.Caja = vCaja AND x.Operacion = vOperacion
                                                 AND x.Consecutivo = NumeroDeAbono) THEN
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, 'No existe el pago del abono' AS `Codigo de error`;
    ELSE
        INSERT INTO AVI025PME (Almacen, Caja, Operacion, Consecutivo, Secuencia, `Tipo de moneda`, Importe, `Valor de cambio`, ValorMXN)
        SELECT vAlmacen, vCaja, vOperacion, NumeroDeAbono, COALESCE(MAX(l.Secuencia), 0) + 1,
               (SELECT m.`Tipo de moneda` FROM AVI011MON m WHERE m.Clave = Moneda OR CAST(m.`Tipo de moneda` AS CHAR) = TRIM(Moneda) LIMIT 1),
               Importe, TipoDeCambio, ValorMXN
        FROM AVI025PME l WHERE l.Almacen = vAlmacen AND l.Caja = vCaja AND l.Operacion = vOperacion AND l.Consecutivo = NumeroDeAbono;
        UPDATE AVI025PAG p SET p.`Importe en moneda extranjera` = p.`Importe en moneda extranjera` + ValorMXN,
            p.`Total pagado` = p.`Total pagado` + ValorMXN
        WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono;
        UPDATE AVI025PAG p SET p.`Cambio entregado` = GREATEST(p.`Total pagado` - p.`Total a pagar`, 0)
        WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono;
        UPDATE AVI044COB b SET b.`Importe de abono` = (SELECT LEAST(p.`Total pagado`, p.`Total a pagar`) FROM AVI025PAG p
            WHERE p.Almacen = vAlmacen AND p.Caja = vCaja AND p.Operacion = vOperacion AND p.Consecutivo = NumeroDeAbono)
        WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        SELECT 'OK' AS Resultado, NumeroDeAbono AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
