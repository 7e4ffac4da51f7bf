-- Types of payment chain by name (evdeRia.clsConsTpoCadenaPago.ConsultaTCPPorNombre; clsCapturarPago.ucCapturaDePago).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TipoCadenaPagoPorNombre()
BEGIN
    SELECT t.TipoCadena, t.Descripcion
    FROM AVI014TCP t
    ORDER BY t.Descripcion;
END //
DELIMITER ;
