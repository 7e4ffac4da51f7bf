-- One credit note: a row per line (AVI027NDD), each carrying the header (AVI027NDC) and the customer's name, or the header
-- alone when the note has no lines (evdeRia.clsMantNotasDeCredito.DatosNotaDeCredito: aviNotaDeCredito shows Descripcion,
-- Cliente and Valor, clsImprimirNotaDeCredito prints it; table NdC of evdeRia.clsFacturacion.DSDatosParaNotaDeCredito40,
-- whose first row gives Fecha, Hora, Total, Cliente and Condiciones, and whose lines give the concepts). No row when the note does
-- not exist. A line's SubTotal is its Importe without the taxes that its share of the credited invoice (UUID in Comprobante40)
-- carries (sp_DatosNotaDeCreditoImpuestos); the note has no payment conditions of its own.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosNotaDeCredito(IN NotaDeCredito INT)
BEGIN
    SELECT n.`Nota de credito`, n.Descripcion, n.Cliente, c.Nombre, n.Fecha, n.Hora, n.Valor, n.Valor AS Total,
           n.`Almacen origen`, n.`Caja origen`, n.`Operacion origen`, n.`Nota por sobrante`, n.`Nota cancelada`,
           d.Consecutivo, d.Almacen, d.Caja, d.Operacion, d.Secuencia, d.Cantidad, d.Unidad, d.NoIdentificacion,
           d.Descripcion AS `Descripcion del producto`, d.Importe, d.Descuento, d.FormaDePago, d.ClaveProdServ, d.ClaveUnidad,
           d.ObjetoImp, d.UUID, d.PVNDC, '' AS Condiciones,
           d.Importe - COALESCE(ROUND(f.TotalImpuestosTrasladados * d.Importe / f.total, 2), 0)
                     + COALESCE(ROUND(f.TotalImpuestosRetenidos * d.Importe / f.total, 2), 0) AS SubTotal
    FROM AVI027NDC n
    LEFT JOIN AVI027NDD d ON d.`Nota de credito` = n.`Nota de credito`
    LEFT JOIN AVI023CLI c ON c.Cliente = n.Cliente
    LEFT JOIN Comprobante40 f ON f.Complemento_UUID = d.UUID AND f.total <> 0
    WHERE n.`Nota de credito` = NotaDeCredito
    ORDER BY d.Consecutivo;
END //
DELIMITER ;
