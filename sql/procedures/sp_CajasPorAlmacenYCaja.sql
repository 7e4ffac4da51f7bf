-- The registers of one store by number (evdeRia.clsConsCajas.ConsultaCajasPorAlmacenYCaja: the till combos of
-- aviRptVentasDiarias and aviRptCorteDeCaja list Descripcion and keep Caja); no row when it has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CajasPorAlmacenYCaja(IN Almacen INT)
BEGIN
    SELECT c.Almacen, c.Caja, c.Descripcion
    FROM AVI003CAJ c
    WHERE c.Almacen = Almacen
    ORDER BY c.Caja;
END //
DELIMITER ;
