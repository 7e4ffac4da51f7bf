-- The lines of the letterhead (AVI020REN) that a register (AVI003CAJ) has for credit notes, "Membrete de nota de credito",
-- in order: table Membrete of briroVia.clsRptNotaDeCredito.DSNotaDeCredito, the report's header (rptEncabezadoNDC).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_NDCEncabezado(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT r.Renglon, r.Descripcion
    FROM AVI003CAJ c
    JOIN AVI020REN r ON r.Membrete = c.`Membrete de nota de credito`
    WHERE c.Almacen = Almacen AND c.Caja = Caja
    ORDER BY r.Renglon;
END //
DELIMITER ;
