-- Saves the general data and payment plan of a supplier's account (evdeRia.clsMantCXP.ActualizarCXP, jalsaRa
-- ucCapturaDeProductos); Fecha is the day the capture was first saved. Status row: Resultado 'OK' / 'NOK'
-- (no such account, or the error in "Codigo de error"); Llave is the account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizarCuentasPorPagar(IN Proveedor INT, IN Cuenta INT, IN Almacen INT, IN Fecha VARCHAR(10),
    IN OrdenDeCompra INT, IN Nota INT, IN Factura INT, IN LetraDeFactura VARCHAR(10), IN FechaDeFactura VARCHAR(10),
    IN CantidadDePagos INT, IN PeriodoDeTiempo INT, IN APartirDe VARCHAR(10), IN Anticipo DOUBLE, IN Usuario VARCHAR(15),
    IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI045CXP c WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta) THEN
        SELECT 'NOK' AS Resultado, Cuenta AS Llave, 'No existe la cuenta por pagar' AS `Codigo de error`;
    ELSE
        UPDATE AVI045CXP c
        SET c.Almacen = Almacen, c.Fecha = COALESCE(c.Fecha, Fecha), c.`Orden de compra` = OrdenDeCompra, c.Nota = Nota,
            c.Factura = Factura, c.`Letra de factura` = LetraDeFactura, c.`Fecha de factura` = FechaDeFactura,
            c.`Cantidad de pagos` = CantidadDePagos, c.`Periodo de tiempo` = PeriodoDeTiempo, c.`A partir de` = APartirDe,
            c.Anticipo = Anticipo, c.Usuario = Usuario, c.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
        SELECT 'OK' AS Resultado, Cuenta AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
