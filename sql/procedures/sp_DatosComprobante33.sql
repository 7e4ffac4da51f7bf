-- The header of a CFDI 3.3 of a sale with its issuer, receiver and stamp (evdeRia.clsMantCFDI33.ConsultaDatosComprobante33ACOC; the
-- printed invoice of AviRptFact33, also from aviReimprimirFactura's reprint). No row when it was not recorded.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosComprobante33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT c.* FROM Comprobante33 c WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
END //
DELIMITER ;
