-- Classes of a group: evdeRia.clsConsCatSAT.DSConsultaClasesPorDivisionYGrupo (clsBuscarCodProdSAT's cboGrupos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaClasesPorDivisionYGrupo(IN Division CHAR(2), IN Grupo CHAR(2))
BEGIN
    SELECT c.Cla, c.Descripcion FROM SATClaveProdServ c
    WHERE c.`Div` = Division AND c.Gpo = Grupo AND c.Cla <> '00' AND c.SbC = '00' ORDER BY c.Cla;
END //
DELIMITER ;
