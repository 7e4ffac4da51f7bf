-- Registers a serial number of a product with its supplier and purchase invoice, or with Registro changes that one
-- (evdeRia.clsMantNumDeSerie.GrabaNumeroDeSerie / RegrabaNumeroDeSerie, from quabeLio's product screen); the return value
-- is the number's Registro.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarNumeroDeSerie(IN Producto VARCHAR(50), IN Registro INT, IN Serie VARCHAR(50), IN Proveedor INT,
    IN Factura INT, IN LetraDeFactura VARCHAR(2), IN Vendido BOOLEAN, IN Devuelto BOOLEAN, IN Cancelado BOOLEAN, OUT RETURN_VALUE INT)
BEGIN
    IF Registro IS NULL THEN
        INSERT INTO AVI010SER (Producto, Serie, Proveedor, Factura, `Letra de factura`, Vendido, Devuelto, Cancelado)
        VALUES (TRIM(Producto), TRIM(Serie), Proveedor, Factura, LetraDeFactura, Vendido, Devuelto, Cancelado);
        SET RETURN_VALUE = LAST_INSERT_ID();
    ELSE
        UPDATE AVI010SER s
        SET s.Serie = TRIM(Serie), s.Proveedor = Proveedor, s.Factura = Factura, s.`Letra de factura` = LetraDeFactura,
            s.Vendido = Vendido, s.Devuelto = Devuelto, s.Cancelado = Cancelado
        WHERE s.Registro = Registro AND s.Producto = TRIM(Producto);
        SET RETURN_VALUE = Registro;
    END IF;
END //
DELIMITER ;
