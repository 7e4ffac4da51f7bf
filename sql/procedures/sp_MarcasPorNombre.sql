-- Every brand ordered by description (evdeRia.clsConsMarcas.ConsultaMarcasPorNombre, the "Marcas" table of
-- clsMantProductos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_MarcasPorNombre()
BEGIN
    SELECT m.Marca, m.Descripcion FROM AVI013MAR m ORDER BY m.Descripcion;
END //
DELIMITER ;
