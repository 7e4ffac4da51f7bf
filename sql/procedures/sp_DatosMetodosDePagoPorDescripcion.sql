-- Methods of payment by description, with the default one (evdeRia.clsMantMetodosDePago.ConsultaMetodosDePagoPorDescripcion;
-- clsCapturarPago.ucCapturaDePago's cboMetodoDePago, where index 0 is PPD).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMetodosDePagoPorDescripcion()
BEGIN
    SELECT m.MetodoDePago, m.Descripcion, m.Predeterminado
    FROM AVI014MDP m
    ORDER BY m.Descripcion;
END //
DELIMITER ;
