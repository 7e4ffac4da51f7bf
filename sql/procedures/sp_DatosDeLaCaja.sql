-- One register of a store (evdeRia.clsMantCajas.ConsultaDatosCaja); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosDeLaCaja(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT c.*
    FROM AVI003CAJ c
    WHERE c.Almacen = Almacen AND c.Caja = Caja;
END //
DELIMITER ;
