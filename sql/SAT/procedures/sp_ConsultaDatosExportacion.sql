-- SAT export keys (evdeRia.clsConsCatSAT.DSConsultaExportacion, table "Exportacion"; clsCapturarPago.ucCapturaDePago's cboExportacion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosExportacion()
BEGIN
    SELECT e.Exportacion, e.Descripcion FROM SATExportacion e ORDER BY e.Exportacion;
END //
DELIMITER ;
