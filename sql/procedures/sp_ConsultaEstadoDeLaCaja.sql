-- The state of a register for one operating day (evdeRia.clsConsCajas.ConsultaEstadoDeLaCaja, from aviAbrirCaja
-- and aviCerrarCaja); no row when the register was not opened that day.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaEstadoDeLaCaja(IN Almacen INT, IN Caja INT, IN FechaDeOperacion VARCHAR(10))
BEGIN
    SELECT e.*
    FROM AVI003EDC e
    WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = FechaDeOperacion;
END //
DELIMITER ;
