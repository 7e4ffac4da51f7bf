-- Closes a register's operating day with the date and time given (evdeRia.clsMantCajas.CerrarCaja, aviCerrarCaja).
-- Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error" (also when that day was not opened).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CerrarCaja(IN Almacen INT, IN Caja INT, IN FechaDeOperacion VARCHAR(10),
                                          IN FechaDeCierre VARCHAR(10), IN HoraDeCierre VARCHAR(8))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI003EDC e
                   WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = FechaDeOperacion) THEN
        SELECT 'ERROR' AS Resultado, 'La caja no ha sido abierta ese dia' AS `Codigo de error`;
    ELSE
        UPDATE AVI003EDC e
        SET e.`Caja cerrada` = TRUE, e.`Fecha de cierre` = FechaDeCierre, e.`Hora de cierre` = HoraDeCierre
        WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = FechaDeOperacion;
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
