-- Deletes a customer with its bank accounts and addenda (evdeRia.clsMantClientes.BorrarCliente, brireBex.ucClientes).
-- Status row: Resultado 'OK', or 'NOK' when the customer does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarCliente(IN Cliente INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI023CLI c WHERE c.Cliente = Cliente) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        DELETE FROM AVI023CFI WHERE AVI023CFI.Cliente = Cliente;
        DELETE FROM AVI023ADD WHERE AVI023ADD.Cliente = Cliente;
        DELETE FROM AVI023CLI WHERE AVI023CLI.Cliente = Cliente;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
