-- Every group ordered by number (evdeRia.clsConsGrupos.GruposPorNumero; aviAutGruposYUsuarios lists them).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GruposPorNumero()
BEGIN
    SELECT g.Grupo, g.Descripcion
    FROM AVI004GRU g
    ORDER BY g.Grupo;
END //
DELIMITER ;
