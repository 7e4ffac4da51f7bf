-- Adds a bank account to a store (evdeRia.clsMantAlmacenes.GrabarCuentaFinanciera, norraNix.frmAgregarCuentasFinancieras).
-- Status row: Resultado 'OK' and the account's number in Registro.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenCuentaFinanciera(IN Almacen INT, IN Banco VARCHAR(3), IN RFC VARCHAR(13), IN Cuenta VARCHAR(50))
BEGIN
    INSERT INTO AVI002CFI (Almacen, Banco, RFC, Cuenta) VALUES (Almacen, Banco, RFC, Cuenta);
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Registro;
END //
DELIMITER ;
