-- Records the payment of an instalment (evdeRia.clsMantPagos.GrabarPagoPorAbonoAlCredito; syroLia.ucCXCDiaria): the payment row of
-- the credit's sale in AVI025PAG (Consecutivo = the instalment number; a payment taken again replaces it, with its foreign
-- currency and documents) with what was due, the cash and vouchers handed and the change; the instalment gets what was paid on
-- it, at most what was due. The currency and documents come after through sp_GrabarPagoPorAbonoME / ...Documentos. MetodoDePago
-- (SAT PUE / PPD) is not kept. Status row: Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the instalment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPagoPorAbonoAlCredito(IN Credito INT, IN NumeroDeAbono INT, IN TotalAPagar DOUBLE, IN Importe DOUBLE,
    IN ImporteEnVales DOUBLE, IN FechaDelPago VARCHAR(10), IN HoraDelPago VARCHAR(8), IN MetodoDePago VARCHAR(3))
BEGIN
    DECLARE vAlmacen INT;
    DECLARE vCaja INT;
    DECLARE vOperacion BIGINT;
    DECLARE vFecha VARCHAR(10);
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT b.Almacen, b.Caja, b.Operacion, b.`Fecha de cobro` INTO vAlmacen, vCaja, vOperacion, vFecha
    FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono LIMIT 1;
    IF vOperacion IS NULL THEN
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, 'No existe el abono del credito' AS `Codigo de error`;
    ELSE
        DELETE FROM AVI025DOC WHERE Almacen = vAlmacen AND Caja = vCaja AND Operacion = vOperacion AND Consecutivo = NumeroDeAbono;
        DELETE FROM AVI025PME WHERE Almacen = vAlmacen AND Caja = vCaja AND Operacion = vOperacion AND Consecutivo = NumeroDeAbono;
        INSERT INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, `Total a pagar`, `Total pagado`, `Cambio entregado`, `Fecha programada`,
                               Importe, `Importe en vales`, `Fecha del pago`, `Hora del pago`)
        VALUES (vAlmacen, vCaja, vOperacion, NumeroDeAbono, TotalAPagar, Importe + ImporteEnVales, GREATEST(Importe + ImporteEnVales - TotalAPagar, 0),
                vFecha, Importe, ImporteEnVales, FechaDelPago, HoraDelPago)
        ON DUPLICATE KEY UPDATE `Total a pagar` = VALUES(`Total a pagar`), `Total pagado` = VALUES(`Total pagado`),
            `Cambio entregado` = VALUES(`Cambio entregado`), `Fecha programada` = VALUES(`Fecha programada`), Importe = VALUES(Importe),
            `Importe en vales` = VALUES(`Importe en vales`), `Importe en moneda extranjera` = 0, `Tipo de moneda` = NULL,
            `Valor de cambio` = 0, `Importe en documentos` = 0, `Fecha del pago` = VALUES(`Fecha del pago`), `Hora del pago` = VALUES(`Hora del pago`);
        UPDATE AVI044COB b SET b.`Importe de abono` = LEAST(Importe + ImporteEnVales, TotalAPagar)
        WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        SELECT 'OK' AS Resultado, NumeroDeAbono AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
