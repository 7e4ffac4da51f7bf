-- Closing report (aviRptCorteDeCaja DSCorteDeCaja, table "FDC"): the register's float for the day as aviAbrirCaja
-- left it in AVI003EDC, its six top-ups, their total and the close (aviCerrarCaja); no row when the day was not opened.
-- The float is the day's, so the hour window does not apply to it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CDCFondoDeCaja(IN Almacen INT, IN Caja INT, IN Fecha VARCHAR(10),
                                              IN HoraDesde VARCHAR(8), IN HoraHasta VARCHAR(8))
BEGIN
    SELECT DATE_FORMAT(e.`Fecha de operacion`, '%Y-%m-%d') AS Fecha, e.`Hora de operacion` AS HoraDeInicio,
           e.`Efectivo al iniciar el dia` AS Fondo,
           e.`Hora de incremento 1` AS Hora1, e.`Importe de incremento 1` AS Incremento1,
           e.`Hora de incremento 2` AS Hora2, e.`Importe de incremento 2` AS Incremento2,
           e.`Hora de incremento 3` AS Hora3, e.`Importe de incremento 3` AS Incremento3,
           e.`Hora de incremento 4` AS Hora4, e.`Importe de incremento 4` AS Incremento4,
           e.`Hora de incremento 5` AS Hora5, e.`Importe de incremento 5` AS Incremento5,
           e.`Hora de incremento 6` AS Hora6, e.`Importe de incremento 6` AS Incremento6,
           e.`Efectivo al iniciar el dia` + e.`Importe de incremento 1` + e.`Importe de incremento 2` + e.`Importe de incremento 3`
               + e.`Importe de incremento 4` + e.`Importe de incremento 5` + e.`Importe de incremento 6` AS Total,
           DATE_FORMAT(e.`Fecha de cierre`, '%Y-%m-%d') AS FechaDeCierre, e.`Hora de cierre` AS HoraDeCierre
    FROM AVI003EDC e
    WHERE e.Almacen = Almacen AND e.Caja = Caja AND e.`Fecha de operacion` = REPLACE(Fecha, '/', '-');
END //
DELIMITER ;
