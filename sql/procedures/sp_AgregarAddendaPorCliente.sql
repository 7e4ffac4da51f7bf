-- Gives a customer an addenda (evdeRia.clsMantPEMCL.AgregarAddendaPorCliente, brireBex.ucClientes). Status row: Resultado 'OK'.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AgregarAddendaPorCliente(IN Addenda INT, IN Cliente INT)
BEGIN
    INSERT IGNORE INTO AVI023ADD (Cliente, Addenda) VALUES (Cliente, Addenda);
    SELECT 'OK' AS Resultado;
END //
DELIMITER ;
