-- A product's stock in a store (evdeRia.clsMantExistencias.ConsultaDatosExistencia; jalsaRa.ucCapturaDeProductos matches a
-- supplier's product with a local one only where the store has its stock row).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosExistencia(IN Almacen INT, IN Producto VARCHAR(50))
BEGIN
    SELECT e.*
    FROM AVI010EXI e
    WHERE e.Almacen = Almacen AND e.Producto = Producto;
END //
DELIMITER ;
