-- Keeps the use of CFDI (SAT c_UsoCFDI) chosen for a customer's invoice as his own (evdeRia.clsMantClientes.ActualizaUsoCFDIxCliente;
-- clsVentas.ucCaja when another use is picked for the invoice, syroLia.ucCXCDiaria with a payment complement). Status
-- row: Resultado 'OK', or 'NOK' when the customer does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizaUsoCFDIxCliente(IN Cliente INT, IN UsoCFDI CHAR(4))
BEGIN
    UPDATE AVI023CLI c SET c.UsoCFDI = TRIM(UsoCFDI) WHERE c.Cliente = Cliente;
    SELECT IF(EXISTS (SELECT 1 FROM AVI023CLI x WHERE x.Cliente = Cliente), 'OK', 'NOK') AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
