-- One instalment of a credit with the balances its payment receipt reports (DSDatosParaFacturar33PPD / 40PPD, table DatosCobro):
-- the credit's balance before it (SaldoAnterior, kept by sp_ActualizaSaldoAnteriorEnCadaCobro), what was paid on it and what
-- is left after it (SaldoInsoluto). No row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCobrosXCreditoYNumeroDeAbono(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT b.Credito, b.NumeroDeAbono, b.Almacen, b.Caja, b.Operacion, b.`Fecha de cobro`, b.`Importe del cobro`, b.`Fecha de abono`,
           b.`Hora de abono`, b.`Importe de abono`, b.`Saldo anterior` AS SaldoAnterior, b.`Saldo anterior` - b.`Importe de abono` AS SaldoInsoluto
    FROM AVI044COB b
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
END //
DELIMITER ;
