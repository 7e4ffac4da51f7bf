-- Types of payment chain by name (evdeRia.clsConsTpoCadenaPago.ConsultaTCPPorNombre; 019 ucCapturaDePago).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TipoCadenaPagoPorNombre()
BEGIN
    SELECT t.TipoCadena, t.Descripcion
    FROM AVI014TCP t
    ORDER BY t.Descripcion;
END //
DELIMITER ;
