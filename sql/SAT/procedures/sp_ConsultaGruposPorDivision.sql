-- Groups of a division: evdeRia.clsConsCatSAT.DSConsultaGruposPorDivision (clsBuscarCodProdSAT's cboDivisiones).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaGruposPorDivision(IN Division CHAR(2))
BEGIN
    SELECT c.Gpo, c.Descripcion FROM SATClaveProdServ c
    WHERE c.`Div` = Division AND c.Gpo <> '00' AND c.Cla = '00' ORDER BY c.Gpo;
END //
DELIMITER ;
