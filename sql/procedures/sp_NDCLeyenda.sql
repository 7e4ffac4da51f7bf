-- The lines of the legend (AVI021REN) that a register (AVI003CAJ) has for credit notes, "Leyenda de nota de credito",
-- in order: table Leyenda of briroVia.clsRptNotaDeCredito.DSNotaDeCredito, the report's foot (rptLeyendaNDC).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_NDCLeyenda(IN Almacen INT, IN Caja INT)
BEGIN
    SELECT r.Renglon, r.Descripcion
    FROM AVI003CAJ c
    JOIN AVI021REN r ON r.Leyenda = c.`Leyenda de nota de credito`
    WHERE c.Almacen = Almacen AND c.Caja = Caja
    ORDER BY r.Renglon;
END //
DELIMITER ;
