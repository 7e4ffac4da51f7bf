-- Periods of time by name, with their days (evdeRia.clsConsPerTiempo.ConsultaPeriodosDeTiempoPorNombre; clsCapturarPago.ucCapturaDePago).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_PeriodosDeTiempoPorNombre()
BEGIN
    SELECT p.Periodo, p.Descripcion, p.`Equivalencia en dias`
    FROM AVI014PDT p
    ORDER BY p.Descripcion;
END //
DELIMITER ;
