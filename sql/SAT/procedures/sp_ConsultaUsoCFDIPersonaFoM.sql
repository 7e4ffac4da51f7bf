-- Uses of CFDI open to a natural person (PersonaFoM 'F') or a company ('M'), by description, with the preselected one:
-- evdeRia.clsConsCatSAT.DSConsUsoCFDIPersFoMyTDRVisibleEnCajas (table "UsoCFDISAT" of valvoTra's ucSeleccionDeImpresion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaUsoCFDIPersonaFoM(IN PersonaFoM CHAR(1))
BEGIN
    SELECT u.UsoCFDI, u.Descripcion, u.Predeterminado FROM SATUsoCFDI u
    WHERE (PersonaFoM = 'F' AND u.PersonaFisica = 1) OR (PersonaFoM = 'M' AND u.PersonaMoral = 1)
    ORDER BY u.Descripcion;
END //
DELIMITER ;
