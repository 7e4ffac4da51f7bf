-- The payment of an instalment (AVI025PAG row of the credit's sale, Consecutivo = the instalment) for its CFDI 3.3 receipt
-- (DSDatosParaFacturar33PPD, table DatosPago): when, how much in cash, vouchers and documents, and the total paid less the change.
-- A payment received is paid in one exhibition (Metodo de Pago PUE), so clsFactura takes its c_FormaPago from the largest amount.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPago33PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT 'PUE' AS `Metodo de Pago`, p.`Fecha del pago`, p.`Hora del pago`, p.Importe, p.`Importe en vales`,
           p.`Importe en moneda extranjera`, p.`Importe en documentos`, p.`Total pagado` - p.`Cambio entregado` AS `Total pagado`,
           p.`Total a pagar`
    FROM AVI044COB b
    JOIN AVI025PAG p ON p.Almacen = b.Almacen AND p.Caja = b.Caja AND p.Operacion = b.Operacion AND p.Consecutivo = b.NumeroDeAbono
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
END //
DELIMITER ;
