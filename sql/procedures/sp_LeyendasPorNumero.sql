-- All legends by number (evdeRia.clsConsLeyendas.ConsultaLeyendasPorNumero; aviCajas.ucCajas fills its legend combos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_LeyendasPorNumero()
BEGIN
    SELECT l.Leyenda, l.Descripcion
    FROM AVI021LEY l
    ORDER BY l.Leyenda;
END //
DELIMITER ;
