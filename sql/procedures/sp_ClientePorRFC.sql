-- The customer that has an RFC, compared without hyphens (evdeRia.clsMantClientes.ClientePorRFC; brireBex.ucClientes
-- refuses a second customer with the same RFC). No row when none has it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ClientePorRFC(IN RFC VARCHAR(15))
BEGIN
    SELECT c.Cliente, c.Nombre, c.RFC
    FROM AVI023CLI c
    WHERE REPLACE(c.RFC, '-', '') = REPLACE(RFC, '-', '')
    ORDER BY c.Cliente
    LIMIT 1;
END //
DELIMITER ;
