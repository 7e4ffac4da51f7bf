-- The whole option tree with what one group is authorised for (evdeRia.clsConsAutorizaciones.ConsultaAutorizacionesPorGrupo):
-- Text, Relationship (depth), Opcion and Autorizado, parents before children, as aviAutGruposYUsuarios's tree reads them.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AutorizacionesPorGrupo(IN Grupo INT)
BEGIN
    SELECT o.Opcion, o.Relationship, o.Text, COALESCE(a.Autorizado, FALSE) AS Autorizado
    FROM AVI004OPC o
    LEFT JOIN AVI004AUT a ON a.Grupo = Grupo AND a.Opcion = o.Opcion
    ORDER BY o.Opcion;
END //
DELIMITER ;
