-- A customer's bank accounts with the bank's name (evdeRia.clsMantClientes.ConsultaCuentasFinancieras, brireBex.ucClientes).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCuentasFinancieras(IN Cliente INT)
BEGIN
    SELECT f.Registro, f.Banco, b.Descripcion AS Nombre, f.RFC, f.Cuenta
    FROM AVI023CFI f
    LEFT JOIN AVI012BAN b ON b.Banco = f.Banco
    WHERE f.Cliente = Cliente
    ORDER BY f.Registro;
END //
DELIMITER ;
