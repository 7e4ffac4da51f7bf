-- Companies by name, for the company combos (evdeRia.clsMantEmpresas.ConsultaEmpresasPorNombre, brireBex.ucClientes).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_EmpresasPorNombre()
BEGIN
    SELECT e.Empresa, e.Descripcion
    FROM AVI023EMP e
    ORDER BY e.Descripcion;
END //
DELIMITER ;
