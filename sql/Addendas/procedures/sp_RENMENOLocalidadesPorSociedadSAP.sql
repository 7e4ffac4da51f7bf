-- Localities that have plants of one Sociedad SAP (evdeRia.clsConsAddendaRenmeno.DSLocalidadesPorSS, table "LXSS").
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENOLocalidadesPorSociedadSAP(IN SociedadSAP VARCHAR(4))
BEGIN
    SELECT DISTINCT p.Localidad
    FROM RENMENOPlantas p
    WHERE p.`Sociedad SAP` = SociedadSAP
    ORDER BY p.Localidad;
END //
DELIMITER ;
