-- Rewrites the opening float and the six top-ups of an open operating day (evdeRia.clsMantCajas.ModificarFondoDeCaja,
-- aviAbrirCaja). Status row: Resultado 'OK', or 'ERROR' with the message in "Codigo de error" (also when that
-- day was not opened or is already closed).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ModificarFondoDeCaja(IN Almacen INT, IN Caja INT, IN FechaDeOperacion VARCHAR(10), IN HoraDeOperacion VARCHAR(8),
                                                    IN EfectivoAlIniciarElDia DOUBLE,
                                                    IN HoraDeIncremento1 VARCHAR(8), IN ImporteDeIncremento1 DOUBLE,
                                                    IN HoraDeIncremento2 VARCHAR(8), IN ImporteDeIncremento2 DOUBLE,
                                                    IN HoraDeIncremento3 VARCHAR(8), IN ImporteDeIncremento3 DOUBLE,
                                                    IN HoraDeIncremento4 VARCHAR(8), IN ImporteDeIncremento4 DOUBLE,
                                                    IN HoraDeIncremento5 VARCHAR(8), IN ImporteDeIncremento5 DOUBLE,
                                                    IN HoraDeIncremento6 VARCHAR(8), IN ImporteDeIncremento6 DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI003EDC e
                   WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = FechaDeOperacion
                     AND NOT e.`Caja cerrada`) THEN
        SELECT 'ERROR' AS Resultado, 'La caja no esta abierta ese dia' AS `Codigo de error`;
    ELSE
        UPDATE AVI003EDC e
        SET e.`Hora de operacion` = HoraDeOperacion, e.`Efectivo al iniciar el dia` = EfectivoAlIniciarElDia,
            e.`Hora de incremento 1` = HoraDeIncremento1, e.`Importe de incremento 1` = ImporteDeIncremento1,
            e.`Hora de incremento 2` = HoraDeIncremento2, e.`Importe de incremento 2` = ImporteDeIncremento2,
            e.`Hora de incremento 3` = HoraDeIncremento3, e.`Importe de incremento 3` = ImporteDeIncremento3,
            e.`Hora de incremento 4` = HoraDeIncremento4, e.`Importe de incremento 4` = ImporteDeIncremento4,
            e.`Hora de incremento 5` = HoraDeIncremento5, e.`Importe de incremento 5` = ImporteDeIncremento5,
            e.`Hora de incremento 6` = HoraDeIncremento6, e.`Importe de incremento 6` = ImporteDeIncremento6
        WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = FechaDeOperacion;
        SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
