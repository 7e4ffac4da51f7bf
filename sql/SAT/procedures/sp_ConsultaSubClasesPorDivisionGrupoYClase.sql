-- Keys of a class, the class itself first: evdeRia.clsConsCatSAT.DSConsultaSubClasesPorDivisionGrupoYClase (clsBuscarCodProdSAT's cboClases).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaSubClasesPorDivisionGrupoYClase(IN Division CHAR(2), IN Grupo CHAR(2), IN Clase CHAR(2))
BEGIN
    SELECT c.ClaveProdServ, c.`Div`, c.Gpo, c.Cla, c.SbC, c.Descripcion FROM SATClaveProdServ c
    WHERE c.`Div` = Division AND c.Gpo = Grupo AND c.Cla = Clase ORDER BY c.ClaveProdServ;
END //
DELIMITER ;
