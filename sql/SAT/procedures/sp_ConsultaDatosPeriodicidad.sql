-- SAT periodicities (evdeRia.clsConsCatSAT.DSConsultaPeriodicidad, table "Periodicidad"; clsCapturarPago.ucCapturaDePago's cboPeriodicidad).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosPeriodicidad()
BEGIN
    SELECT p.Periodicidad, p.Descripcion FROM SATPeriodicidad p ORDER BY p.Periodicidad;
END //
DELIMITER ;
