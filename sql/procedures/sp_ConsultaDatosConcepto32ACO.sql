-- The concepts of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.ConsultaDatosConcepto32; the printed invoice of AviRptFact32).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosConcepto32ACO(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Concepto32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo ORDER BY c.Secuencia;
END //
DELIMITER ;
