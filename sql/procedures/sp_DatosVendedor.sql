-- One seller with his commission (evdeRia.clsMantVendedores.ConsultaDatosVendedor; clsVentas fills the seller's name and
-- commission of a sale or quotation). No row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVendedor(IN Vendedor INT)
BEGIN
    SELECT v.Vendedor, v.Nombre, v.`Porcentaje de comision`
    FROM AVI049VEN v
    WHERE v.Vendedor = Vendedor;
END //
DELIMITER ;
