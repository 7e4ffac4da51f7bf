-- Forms of payment by description, with the SAT columns, for the payment combos
-- (evdeRia.clsMantFormasDePago.ConsultaFormasDePagoPorDescripcion: clsCapturarPagoCXP.ucCapturaDePagoCXP, clsCapturarPago.ucCapturaDePago).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosFormasDePagoPorDescripcion()
BEGIN
    SELECT f.FormaDePago, f.Descripcion, f.Bancarizado, f.NumeroDeOperacion, f.REMCtaOrd, f.CtaOrd, f.PatCtaOrd,
           f.REMCtaBen, f.CtaBen, f.PatCtaBen, f.TipoCadenaPago, f.NomBcoEmiCtaOrdExt, f.Terminacion
    FROM AVI014FDP f
    ORDER BY f.Descripcion;
END //
DELIMITER ;
