-- The taxes of the concepts of a CFDI 3.3 of a sale, transferred then withheld (evdeRia.clsMantCFDI33.ConsultaDatosImpuestosTR33;
-- the printed invoice of AviRptFact33).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosImpuestosTR33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Secuencia, c.TipoDeImpuesto, c.impuesto, c.ClaveImpuesto, c.TipoFactor, c.tasa, c.Base, c.importe, c.Porcentaje
    FROM ImpuestoRT33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo
    ORDER BY c.Secuencia, c.TipoDeImpuesto DESC, c.Renglon;
END //
DELIMITER ;
