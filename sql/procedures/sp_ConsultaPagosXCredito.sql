-- The instalments of a credit in order (evdeRia.clsMantCXC.ConsultaAbonosXCredito, clsConsCuentasPorCobrar; brariLia
-- frmAbonosYProductos): due date and amount, and the payment made on each (date, hour, amount, invoice series and folio).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaPagosXCredito(IN Credito INT)
BEGIN
    SELECT a.Credito, a.NumeroDeAbono, a.Almacen, a.Caja, a.Operacion, a.`Fecha de cobro`, a.`Importe del cobro`,
           a.`Fecha de abono`, a.`Hora de abono`, a.`Importe de abono`, a.`Letra de factura`, a.Factura
    FROM AVI044COB a
    WHERE a.Credito = Credito
    ORDER BY a.NumeroDeAbono;
END //
DELIMITER ;
