-- The serial numbers of a product that came with one purchase invoice: product, supplier, invoice and its letter
-- (evdeRia.clsMantNumDeSerie.ObtenerNumerosDeSeriePorPPFL; quabeLio's product screen lists them after registering one
-- with the supplier and invoice filled), in the columns of sp_ObtenerNumerosDeSeriePorProducto.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerNumerosDeSeriePorPPFL(IN Producto VARCHAR(50), IN Proveedor INT, IN Factura INT,
    IN LetraDeFactura VARCHAR(2))
BEGIN
    SELECT s.Registro, s.Serie, s.Proveedor, s.Factura, s.`Letra de factura`, s.Vendido, s.Devuelto, s.Cancelado
    FROM AVI010SER s
    WHERE s.Producto = TRIM(Producto) AND s.Proveedor = Proveedor AND s.Factura = Factura
      AND COALESCE(TRIM(s.`Letra de factura`), '') = COALESCE(TRIM(LetraDeFactura), '')
    ORDER BY s.Registro;
END //
DELIMITER ;
