-- One page (PageSize rows, page PageNumber from 1) of the stamped CFDI 4.0 invoices of a receiver, newest first, and the
-- number of pages in PageCount (evdeRia.clsFacturacion.DSFacturasPorEmisorYReceptor; clsUUIDEmisorCliente.frmUUIDEmisorCliente, "V").
-- Almacen and Caja go out as text: the picker compares those grid cells with "" before keeping them.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_FacturasPorEmisorYReceptor(IN PageSize INT, IN PageNumber INT, OUT PageCount INT, IN Receptor INT)
BEGIN
    DECLARE Desde INT DEFAULT GREATEST(PageNumber - 1, 0) * PageSize;
    SELECT CEILING(COUNT(*) / PageSize) INTO PageCount
    FROM Comprobante40 c WHERE c.Receptor_numero = Receptor AND c.Complemento_UUID > '';
    SELECT CAST(c.Almacen AS CHAR) AS Almacen, CAST(c.Caja AS CHAR) AS Caja, c.Operacion, c.fecha AS Fecha, c.serie AS Serie, c.folio AS Folio, c.Complemento_UUID,
           c.total AS Total
    FROM Comprobante40 c
    WHERE c.Receptor_numero = Receptor AND c.Complemento_UUID > ''
    ORDER BY c.fecha DESC, c.folio DESC
    LIMIT Desde, PageSize;
END //
DELIMITER ;
