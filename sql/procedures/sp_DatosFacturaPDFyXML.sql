-- The stored files of an invoice of a sale: PDF, XML and cancellation XML with their names (aviRptFact40 and AviRptFact33,
-- DescargarArchivosDeFacturas40/33, for aviReimprimirFactura's reprint). No row when none were stored.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosFacturaPDFyXML(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT f.NombrePDF, f.FacturaPDF, f.NombreXML, f.FacturaXML, f.NombreXMLC, f.XMLCancelacion
    FROM FacturaPDFyXML f
    WHERE f.Almacen = Almacen AND f.Caja = Caja AND f.Operacion = Operacion AND f.Consecutivo = Consecutivo;
END //
DELIMITER ;
