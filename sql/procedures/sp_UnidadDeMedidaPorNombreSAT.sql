-- The SAT units of measure ordered by name (the "UdeM" table of evdeRia.clsMantProductos'
-- DSDatosGeneralesYCombosDeProductos, clsConsUniDeMedida).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UnidadDeMedidaPorNombreSAT()
BEGIN
    SELECT u.ClaveUnidad, u.Nombre FROM SAT.SATClaveUnidad u ORDER BY u.Nombre;
END //
DELIMITER ;
