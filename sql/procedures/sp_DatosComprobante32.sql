-- The header of a CFDI 3.2 of a sale with its issuer, place of issue, receiver and stamp (evdeRia.clsMantCFDI32.
-- ConsultaDatosComprobante32ACOC; the printed invoice of AviRptFact32, also from aviReimprimirFactura's reprint). No row when it was not recorded.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosComprobante32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Comprobante32 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
