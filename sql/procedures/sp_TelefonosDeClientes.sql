-- Every customer's phone, for the phone search of clsBuscar's finder (evdeRia.clsMantClientes.TelefonosDeClientes).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TelefonosDeClientes()
BEGIN
    SELECT c.Cliente, c.Telefono
    FROM AVI023CLI c
    WHERE c.Telefono IS NOT NULL AND c.Telefono <> ''
    ORDER BY c.Telefono;
END //
DELIMITER ;
