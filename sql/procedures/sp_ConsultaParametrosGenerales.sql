-- The general settings row (evdeRia.clsMantProductos.DSDatosGeneralesYCombosDeProductos, table "Parametros"):
-- quabeLio's product screen reads "Utilizar margen de utilidad".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaParametrosGenerales()
BEGIN
    SELECT g.* FROM AVI001GEN g ORDER BY g.Llave LIMIT 1;
END //
DELIMITER ;
