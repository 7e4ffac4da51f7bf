-- All letterheads by number (evdeRia.clsConsMembretes.ConsultaMembretesPorNumero; aviCajas.ucCajas fills its letterhead combos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_MembretesPorNumero()
BEGIN
    SELECT m.Membrete, m.Descripcion
    FROM AVI020MEM m
    ORDER BY m.Membrete;
END //
DELIMITER ;
