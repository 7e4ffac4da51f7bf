-- The concepts of a CFDI 4.0 of a sale (evdeRia.clsMantCFDI40.ConsultaDatosConcepto40; the printed invoice of aviRptFact40).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosConcepto40ACO(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Concepto40 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo ORDER BY c.Secuencia;
END //
DELIMITER ;
