-- The taxes of the concepts of a CFDI 3.2 of a sale, transferred then withheld (evdeRia.clsMantCFDI32.ConsultaDatosImpuestosTR32; the
-- printed invoice of AviRptFact32).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosImpuestosTR32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Secuencia, c.SecuenciaRT, c.TipoDeImpuesto, c.impuesto, c.tasa, c.importe
    FROM ImpuestoRT32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo
    ORDER BY c.Secuencia, c.TipoDeImpuesto DESC, c.Renglon;
END //
DELIMITER ;
