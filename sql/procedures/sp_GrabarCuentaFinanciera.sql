-- Adds a bank account to a customer (evdeRia.clsMantClientes.GrabarCuentaFinanciera, brireBex.frmAgregarCuentasFinancieras).
-- Status row: Resultado 'OK' and the account's number in Registro.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCuentaFinanciera(IN Cliente INT, IN Banco VARCHAR(3), IN RFC VARCHAR(13), IN Cuenta VARCHAR(50))
BEGIN
    INSERT INTO AVI023CFI (Cliente, Banco, RFC, Cuenta) VALUES (Cliente, Banco, RFC, Cuenta);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Registro;
END //
DELIMITER ;
