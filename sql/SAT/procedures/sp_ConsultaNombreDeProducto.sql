-- The description of a SAT product or service key (evdeRia.clsConsCatSAT.DSConsultaNombreDeProducto, table
-- "ProductoSAT"): quabeLio's product screen shows it beside a key typed by hand.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaNombreDeProducto(IN ClaveProd VARCHAR(8))
BEGIN
    SELECT c.ClaveProdServ, c.Descripcion FROM SATClaveProdServ c WHERE c.ClaveProdServ = TRIM(ClaveProd);
END //
DELIMITER ;
