-- The stamped global CFDI 4.0 invoices (InformacionGlobal: Año and Meses, 01-12 a month, 13-18 a two-month period) of one
-- year and period, with their cancellation (evdeRia.clsConsFacturas.ConsultaFacturasGlobalesPorAñoMes; aviCancelarFactura.ucCancelarFacturaGlobal).
DELIMITER //
CREATE OR REPLACE PROCEDURE `sp_ConsultaFacturasGlobalesPorAñoMes`(IN `Año` VARCHAR(4), IN Mes VARCHAR(2))
BEGIN
    SELECT c.Cancelada, c.TipoDeCancelacion, c.MotivoDeCancelacion, c.serie AS Serie, c.folio AS Folio, c.fecha AS Fecha,
           c.formaDePago AS FormaDePago, c.subtotal AS SubTotal, c.total AS Total, c.Emisor_numero, c.Emisor_rfc,
           c.Receptor_numero, c.Receptor_rfc, c.Complemento_UUID, c.version AS Version, c.`Año`, c.Meses
    FROM Comprobante40 c
    WHERE c.`Año` = `Año` AND c.Meses = Mes AND c.Complemento_UUID > ''
    ORDER BY c.serie, c.folio;
END //
DELIMITER ;
