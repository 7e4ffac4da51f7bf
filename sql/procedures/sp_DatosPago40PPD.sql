-- The payment of an instalment (AVI025PAG row of the credit's sale, Consecutivo = the instalment) for its CFDI 4.0 receipt
-- (DSDatosParaFacturar40PPD, table DatosPago): when, how much in cash, vouchers and documents, and the total paid less the change.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPago40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT p.`Fecha del pago`, p.`Hora del pago`, p.Importe, p.`Importe en vales`, p.`Importe en moneda extranjera`,
           p.`Importe en documentos`, p.`Total pagado` - p.`Cambio entregado` AS `Total pagado`, p.`Total a pagar`
    FROM AVI044COB b
    JOIN AVI025PAG p ON p.Almacen = b.Almacen AND p.Caja = b.Caja AND p.Operacion = b.Operacion AND p.Consecutivo = b.NumeroDeAbono
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
END //
DELIMITER ;
