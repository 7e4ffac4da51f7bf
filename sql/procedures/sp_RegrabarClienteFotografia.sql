-- Keeps (or clears, with NULL) a customer's photograph (evdeRia.clsMantClientes.RegrabarFotografia, brireBex.ucClientes).
-- Status row: Resultado 'OK', or 'NOK' when the customer does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarClienteFotografia(IN Cliente INT, IN Fotografia LONGBLOB, IN ExtensionDeLaFoto VARCHAR(4))
BEGIN
    UPDATE AVI023CLI c SET c.Fotografia = Fotografia, c.ExtensionDeLaFoto = ExtensionDeLaFoto WHERE c.Cliente = Cliente;
    SELECT IF(EXISTS (SELECT 1 FROM AVI023CLI c WHERE c.Cliente = Cliente), 'OK', 'NOK') AS Resultado;
END //
DELIMITER ;
