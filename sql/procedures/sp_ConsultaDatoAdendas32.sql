-- The addenda of a CFDI 3.2 of a sale (evdeRia.clsMantCFDI32.ConsultaDatoAdendas32; the printed invoice of AviRptFact32). No row
-- when it has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatoAdendas32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Adenda FROM Adenda32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
