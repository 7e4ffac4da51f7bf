-- One credit note (AVI027NDC) with its customer (AVI023CLI) and a row per line (AVI027NDD), or the header alone when it has
-- no lines: table Detalle of briroVia.clsRptNotaDeCredito.DSNotaDeCredito, the body of the printed note. Almacen and
-- Caja are the register that prints it (its letterhead and legend: sp_NDCEncabezado, sp_NDCLeyenda); AVI027NDC numbers the
-- notes of every store, so the number alone finds it. No row when the note does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_NotasDeCreditoDatosCompletos(IN Almacen INT, IN Caja INT, IN NotaDeCredito INT)
BEGIN
    SELECT n.`Nota de credito`, n.Descripcion, n.Fecha, n.Hora, n.Cliente, c.Nombre, c.RFC, n.Valor,
           n.`Almacen origen`, n.`Caja origen`, n.`Operacion origen`, n.`Nota cancelada`,
           d.Consecutivo, d.Cantidad, d.Unidad, d.NoIdentificacion, d.Descripcion AS `Descripcion del producto`, d.Importe
    FROM AVI027NDC n
    LEFT JOIN AVI027NDD d ON d.`Nota de credito` = n.`Nota de credito`
    LEFT JOIN AVI023CLI c ON c.Cliente = n.Cliente
    WHERE n.`Nota de credito` = NotaDeCredito
    ORDER BY d.Consecutivo;
END //
DELIMITER ;
