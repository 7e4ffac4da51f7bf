-- Types of relation the registers offer, by description: evdeRia.clsConsCatSAT.DSConsUsoCFDIPersFoMyTDRVisibleEnCajas
-- (table "TipoDeRelacionSAT" of valvoTra's ucSeleccionDeImpresion, keys TipoDeRelacion).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaTiposDeRelacionVisibleEnCajas()
BEGIN
    SELECT t.TipoDeRelacion, t.Descripcion FROM SATTipoDeRelacion t
    WHERE t.VisibleEnCajas = 1 ORDER BY t.Descripcion;
END //
DELIMITER ;
