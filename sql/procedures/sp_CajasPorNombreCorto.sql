-- The registers of one store by number (evdeRia.clsConsCajas.ConsultaCajasPorNombreCorto: the till combos of
-- aviCancTickets, clsRevisionDeVentas and aviReimprimirFactura show "CAJA brariLia" and keep Caja); no row when it has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CajasPorNombreCorto(IN Almacen INT)
BEGIN
    SELECT c.Almacen, c.Caja, c.Descripcion
    FROM AVI003CAJ c
    WHERE c.Almacen = Almacen
    ORDER BY c.Caja;
END //
DELIMITER ;
