-- One page (PageSize rows, page PageNumber from 1) of the stamped CFDI 4.0 invoices that store Emisor issued to customer Receptor,
-- newest first, and the number of pages in PageCount (evdeRia.clsFacturacion.DSFacturasPorEmisorYReceptorPoPP; aviNotaDeCredito
-- lists them to credit them, the cancelled ones marked).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_FacturasPorEmisorYReceptorPoPP(IN PageSize INT, IN PageNumber INT, OUT PageCount INT, IN Emisor INT, IN Receptor INT)
BEGIN
    DECLARE Desde INT DEFAULT GREATEST(PageNumber - 1, 0) * PageSize;
    SELECT CEILING(COUNT(*) / PageSize) INTO PageCount
    FROM Comprobante40 c WHERE c.Almacen = Emisor AND c.Receptor_numero = Receptor AND c.Complemento_UUID > '';
    SELECT c.Almacen, c.Caja, c.Operacion, c.Cancelada, c.version AS Version, c.serie AS Serie, c.folio AS Folio, c.fecha AS Fecha,
           c.formaDePago, c.total AS Total, c.Receptor_numero, c.Receptor_rfc, c.Receptor_nombre, c.Complemento_version, c.Complemento_UUID
    FROM Comprobante40 c
    WHERE c.Almacen = Emisor AND c.Receptor_numero = Receptor AND c.Complemento_UUID > ''
    ORDER BY c.fecha DESC, c.folio DESC
    LIMIT Desde, PageSize;
END //
DELIMITER ;
