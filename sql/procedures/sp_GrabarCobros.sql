-- Adds an instalment to a credit (evdeRia.clsMantCXC.GrabarCobros; clsVentas.ucCaja.RegistrarVenta, one per instalment of
-- clsCapturarPago's schedule after sp_GrabarCuentasPorCobrar): due on FechaDeCobro (yyyy-MM-dd, as syroLia compares it) for
-- ImporteDelCobro, and what was paid on it (the down payment, paid with the sale: amount, date and hour), with the invoice it
-- was paid on, who recorded it and when. The customer is the credit's. Status row: Resultado 'OK' or 'NOK' with "Codigo de
-- error"; Llave is the instalment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCobros(IN Credito INT, IN NumeroDeAbono INT, IN Almacen INT, IN Caja INT, IN Operacion BIGINT,
    IN Cliente INT, IN LetraDeFactura VARCHAR(25), IN Factura INT, IN FechaDeCobro VARCHAR(10), IN ImporteDelCobro DOUBLE,
    IN ImporteDelAbono DOUBLE, IN FechaDeAbono VARCHAR(10), IN HoraDeAbono VARCHAR(8), IN Usuario VARCHAR(15),
    IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, `Fecha de cobro`, `Importe del cobro`, `Fecha de abono`,
                           `Hora de abono`, `Importe de abono`, `Letra de factura`, Factura, Usuario, `Fecha de actualizacion`)
    VALUES (Almacen, Caja, Operacion, Credito, NumeroDeAbono, FechaDeCobro, COALESCE(ImporteDelCobro, 0), NULLIF(TRIM(FechaDeAbono), ''),
            NULLIF(TRIM(HoraDeAbono), ''), COALESCE(ImporteDelAbono, 0), NULLIF(TRIM(LetraDeFactura), ''), Factura, Usuario,
            NULLIF(TRIM(FechaDeActualizacion), ''));
    SELECT 'OK' AS Resultado, NumeroDeAbono AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
