-- Deletes one bank account of a customer (evdeRia.clsMantClientes.BorrarCuentaFinanciera, brireBex.ucClientes).
-- Status row: Resultado 'OK', or 'NOK' when the customer has no such account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCuentaFinanciera(IN Cliente INT, IN Registro INT)
BEGIN
    DELETE FROM AVI023CFI WHERE AVI023CFI.Cliente = Cliente AND AVI023CFI.Registro = Registro;
    SELECT IF(ROW_COUNT() > 0, 'OK', 'NOK') AS Resultado;
END //
DELIMITER ;
