-- The server's date and time, one row with FechaYHora (evdeRia.clsConsFechaHora.ObtenerFechaYHora).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ObtenerFechaYHora()
BEGIN
    SELECT NOW() AS FechaYHora;
END //
DELIMITER ;
