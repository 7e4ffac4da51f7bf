-- Plants of one locality and Sociedad SAP with their address and contacts (evdeRia.clsConsAddendaRenmeno.DSDireccionPlantasRenmenoPorLocalidadYSS, table "PXLYSS").
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RENMENOPlantasPorLocalidadYSociedadSAP(IN Localidad VARCHAR(50), IN SociedadSAP VARCHAR(4))
BEGIN
    SELECT p.Secuencia, p.`Nombre planta`, p.Direccion, p.EnlaceCXP, p.Correo, p.EnlaceCXP2, p.Correo2
    FROM RENMENOPlantas p
    WHERE p.Localidad = Localidad AND p.`Sociedad SAP` = SociedadSAP
    ORDER BY p.`Nombre planta`;
END //
DELIMITER ;
