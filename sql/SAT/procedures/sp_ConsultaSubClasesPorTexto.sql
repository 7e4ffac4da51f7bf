-- Keys whose description holds Texto (words joined by %), one page of PageSize rows; PageCount gives the
-- number of pages: evdeRia.clsConsCatSAT.DSConsultaSubClasesPorTexto (clsBuscarCodProdSAT's text search and paging).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaSubClasesPorTexto(IN PageSize INT, IN PageNumber INT, OUT PageCount INT, IN Texto VARCHAR(1000))
BEGIN
    DECLARE Desde INT DEFAULT GREATEST(PageNumber - 1, 0) * PageSize;
    SELECT CEILING(COUNT(*) / PageSize) INTO PageCount FROM SATClaveProdServ c
    WHERE c.Descripcion LIKE CONCAT('%', Texto, '%');
    SELECT c.ClaveProdServ, c.`Div`, c.Gpo, c.Cla, c.SbC, c.Descripcion FROM SATClaveProdServ c
    WHERE c.Descripcion LIKE CONCAT('%', Texto, '%')
    ORDER BY c.ClaveProdServ LIMIT PageSize OFFSET Desde;
END //
DELIMITER ;
