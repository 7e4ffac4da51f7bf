-- The serial numbers of a product (evdeRia.clsMantNumDeSerie.ObtenerNumerosDeSeriePorProducto; "Series" table of the
-- AVI5m service for quabeLio's product screen).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerNumerosDeSeriePorProducto(IN Producto VARCHAR(50))
BEGIN
    SELECT s.Registro, s.Serie, s.Proveedor, s.Factura, s.`Letra de factura`, s.Vendido, s.Devuelto, s.Cancelado
    FROM AVI010SER s
    WHERE s.Producto = TRIM(Producto)
    ORDER BY s.Registro;
END //
DELIMITER ;
