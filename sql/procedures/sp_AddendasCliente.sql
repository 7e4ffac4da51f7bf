-- The addenda a customer's invoices carry (evdeRia.clsMantClientes.DSInformacionGeneralCliente, table "AddendasXCliente"
-- that brireBex.ucClientes ticks in its addenda grid).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AddendasCliente(IN Cliente INT)
BEGIN
    SELECT a.Cliente, a.Addenda
    FROM AVI023ADD a
    WHERE a.Cliente = Cliente
    ORDER BY a.Addenda;
END //
DELIMITER ;
