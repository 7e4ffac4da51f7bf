-- The addenda of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.ConsultaDatoAdendas33; the printed invoice of AviRptFact33 for a
-- customer with an addenda). No row when it has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatoAdendas33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Adenda FROM Adenda33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
