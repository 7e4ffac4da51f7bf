-- The addenda of a CFDI 4.0 of a sale (evdeRia.clsMantCFDI40.ConsultaDatoAdendas40; the printed invoice of aviRptFact40). No row when it has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatoAdendas40(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.Adenda FROM Adenda40 c
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
