-- Every price list with its general percentage, the sign applied (evdeRia.clsMantListasDePrecios.
-- ConsultaListasDePreciosCaracteristicasGenerales): aviListasDePrecios.ucListasDePrecios fills its list combo by Lista and charts Porcentaje.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ListaDePreciosCaracteristicasGenerales()
BEGIN
    SELECT g.Lista, g.Descripcion, IF(g.Signo = '-', -ABS(g.Porcentaje), ABS(g.Porcentaje)) AS Porcentaje, g.Signo,
           g.`Mostrar como opcion de precio`, g.`Cantidad de producto`
    FROM AVI015PLP g
    ORDER BY g.Lista;
END //
DELIMITER ;
