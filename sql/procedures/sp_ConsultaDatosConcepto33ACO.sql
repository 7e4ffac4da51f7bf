-- The concepts of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.ConsultaDatosConcepto33; the printed invoice of AviRptFact33).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosConcepto33ACO(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Concepto33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo ORDER BY c.Secuencia;
END //
DELIMITER ;
