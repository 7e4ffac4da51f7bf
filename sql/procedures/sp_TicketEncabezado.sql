-- The lines of a letterhead (AVI020REN) printed at the head of a register's ticket or voucher (evdeRia.clsDatosTicket
-- .DatosTicketEncabezado; aviValeDeCaja's clsImprimirVDC with the register's "Membrete de vale de caja"), in order. Caja is sent
-- by the reader; the letterhead alone decides the lines.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TicketEncabezado(IN Caja INT, IN Membrete INT)
BEGIN
    SELECT r.Renglon, r.Descripcion
    FROM AVI020REN r
    WHERE r.Membrete = Membrete
    ORDER BY r.Renglon;
END //
DELIMITER ;
