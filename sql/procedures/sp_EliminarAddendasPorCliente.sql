-- Takes every addenda off a customer (evdeRia.clsMantPEMCL.EliminarAddendasPorCliente, brireBex.ucClientes before it adds
-- back the ticked ones). Status row: Resultado 'OK'.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EliminarAddendasPorCliente(IN Cliente INT)
BEGIN
    DELETE FROM AVI023ADD WHERE AVI023ADD.Cliente = Cliente;
    SELECT 'OK' AS Resultado;
END //
DELIMITER ;
