-- Divisions of a type, P (products) or S (services): evdeRia.clsConsCatSAT.DSConsultaDivisionesPorTipo (clsBuscarCodProdSAT's cboTipos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDivisionesPorTipo(IN Tipo CHAR(1))
BEGIN
    SELECT c.`Div`, c.Descripcion FROM SATClaveProdServ c
    WHERE c.Tipo = Tipo AND c.Gpo = '00' ORDER BY c.`Div`;
END //
DELIMITER ;
