-- Every sub-customer ordered by name (evdeRia.clsConsSubClientes.ConsultaSubClientesPorNombre; clsVentas fills its
-- sub-customer combo).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_SubClientesPorNombre()
BEGIN
    SELECT s.`Sub cliente`, s.Descripcion
    FROM AVI023SUB s
    ORDER BY s.Descripcion;
END //
DELIMITER ;
