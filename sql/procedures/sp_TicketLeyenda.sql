-- The lines of a legend (AVI021REN) printed at the foot of a register's ticket or voucher (evdeRia.clsDatosTicket
-- .DatosTicketLeyenda; aviValeDeCaja's clsImprimirVDC with the register's "Leyenda de vale de caja"), in order. Caja is sent by
-- the reader; the legend alone decides the lines.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TicketLeyenda(IN Caja INT, IN Leyenda INT)
BEGIN
    SELECT r.Renglon, r.Descripcion
    FROM AVI021REN r
    WHERE r.Leyenda = Leyenda
    ORDER BY r.Renglon;
END //
DELIMITER ;
