-- The taxes of the concepts of a CFDI 4.0 of a sale, transferred then withheld (evdeRia.clsMantCFDI40.ConsultaDatosImpuestosTR40;
-- the printed invoice of aviRptFact40).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosImpuestosTR40(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Secuencia, c.TipoDeImpuesto, c.impuesto, c.ClaveImpuesto, c.TipoFactor, c.tasa, c.Base, c.importe, c.Porcentaje
    FROM ImpuestoRT40 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo ORDER BY c.Secuencia, c.TipoDeImpuesto DESC, c.Renglon;
END //
DELIMITER ;
