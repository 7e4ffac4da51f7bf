-- The price lists (their percentage with its sign over the base list, AVI015PLP), all or only those shown as a price option
-- (evdeRia.clsMantListasDePrecios.ConsultaListasDePreciosBase; brireBex.ucClientes lists them to assign one to a customer).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaListasDePreciosBase(IN SoloOpcionesDePrecio INT)
BEGIN
    SELECT p.Lista, p.Descripcion, p.Porcentaje, p.Signo, p.`Mostrar como opcion de precio`, p.`Cantidad de producto`
    FROM AVI015PLP p
    WHERE COALESCE(SoloOpcionesDePrecio, 0) = 0 OR p.`Mostrar como opcion de precio` = 1
    ORDER BY p.Lista;
END //
DELIMITER ;
