-- Opens a register's operating day with its opening float (evdeRia.clsMantCajas.AbrirCaja, aviAbrirCaja).
-- Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error" (also when that day is already open).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AbrirCaja(IN Almacen INT, IN Caja INT, IN FechaDeOperacion VARCHAR(10), IN HoraDeOperacion VARCHAR(8),
                                         IN EfectivoAlIniciarElDia DOUBLE,
                                         IN HoraDeIncremento1 VARCHAR(8), IN ImporteDeIncremento1 DOUBLE,
                                         IN HoraDeIncremento2 VARCHAR(8), IN ImporteDeIncremento2 DOUBLE,
                                         IN HoraDeIncremento3 VARCHAR(8), IN ImporteDeIncremento3 DOUBLE,
                                         IN HoraDeIncremento4 VARCHAR(8), IN ImporteDeIncremento4 DOUBLE,
                                         IN HoraDeIncremento5 VARCHAR(8), IN ImporteDeIncremento5 DOUBLE,
                                         IN HoraDeIncremento6 VARCHAR(8), IN ImporteDeIncremento6 DOUBLE,
                                         IN CajaCerrada BOOLEAN, IN FechaDeCierre VARCHAR(10), IN HoraDeCierre VARCHAR(8))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI003EDC (Almacen, Caja, `Fecha de operacion`, `Hora de operacion`, `Efectivo al iniciar el dia`,
                           `Hora de incremento 1`, `Importe de incremento 1`, `Hora de incremento 2`, `Importe de incremento 2`,
                           `Hora de incremento 3`, `Importe de incremento 3`, `Hora de incremento 4`, `Importe de incremento 4`,
                           `Hora de incremento 5`, `Importe de incremento 5`, `Hora de incremento 6`, `Importe de incremento 6`,
                           `Caja cerrada`, `Fecha de cierre`, `Hora de cierre`)
    VALUES (Almacen, Caja, FechaDeOperacion, HoraDeOperacion, EfectivoAlIniciarElDia,
            HoraDeIncremento1, ImporteDeIncremento1, HoraDeIncremento2, ImporteDeIncremento2,
            HoraDeIncremento3, ImporteDeIncremento3, HoraDeIncremento4, ImporteDeIncremento4,
            HoraDeIncremento5, ImporteDeIncremento5, HoraDeIncremento6, ImporteDeIncremento6,
            CajaCerrada, FechaDeCierre, HoraDeCierre);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
