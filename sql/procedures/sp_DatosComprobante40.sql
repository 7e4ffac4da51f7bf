-- The header of a CFDI 4.0 of a sale with its issuer, receiver and stamp (evdeRia.clsMantCFDI40.ConsultaDatosComprobante40ACOC; the
-- printed invoice of aviRptFact40). No row when it was not recorded.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosComprobante40(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Comprobante40 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
