-- A customer's bank accounts at one bank (evdeRia.clsMantClientes.ConsultaCuentasFinancierasXBanco; clsCapturarPago.ucCapturaDePago's
-- paying account combo reads Banco and Cuenta).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCuentasFinancierasXBanco(IN Cliente INT, IN Banco VARCHAR(3))
BEGIN
    SELECT c.Banco, c.Cuenta
    FROM AVI023CFI c
    WHERE c.Cliente = Cliente AND c.Banco = TRIM(Banco)
    ORDER BY c.Cuenta;
END //
DELIMITER ;
