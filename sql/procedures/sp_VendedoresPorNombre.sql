-- Every seller ordered by name (evdeRia.clsMantVendedores.ConsultaVendedores; clsBuscarCotizacion fills cboVendedor).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_VendedoresPorNombre()
BEGIN
    SELECT v.Vendedor, v.Nombre
    FROM AVI049VEN v
    ORDER BY v.Nombre;
END //
DELIMITER ;
