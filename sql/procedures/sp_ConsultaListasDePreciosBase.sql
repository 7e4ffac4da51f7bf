-- The base price lists, all or only those shown as a price option (evdeRia.clsMantListasDePrecios.ConsultaListasDePreciosBase;
-- 049_brireBex ucClientes lists them to assign one to a customer).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaListasDePreciosBase(IN SoloOpcionesDePrecio INT)
BEGIN
    SELECT l.Lista, l.Porcentaje, l.Signo, l.`Mostrar como opcion de precio`, l.`Cantidad de producto`
    FROM AVI016LDP l
    WHERE COALESCE(SoloOpcionesDePrecio, 0) = 0 OR l.`Mostrar como opcion de precio` = 1
    ORDER BY l.Lista;
END //
DELIMITER ;
