-- Every customer ordered by name (evdeRia.clsConsClientes.ConsultaClientesPorNombre; clsBuscarCotizacion fills cboCliente).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ClientesPorNombre()
BEGIN
    SELECT c.Cliente, c.Nombre
    FROM AVI023CLI c
    ORDER BY c.Nombre;
END //
DELIMITER ;
