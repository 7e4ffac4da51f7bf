-- Distribution centres for the RENMENO addenda (evdeRia.clsConsAddendaRenmeno.DSInformacionAddendaRenmeno, table "CDD").
DELIMITER //
CREATE OR REPLACE PROCEDURE spRENMENOObtenerCentrosDeDistribucion()
BEGIN
    SELECT c.ID, c.CentroDeDistribucion, c.`Sociedad SAP`
    FROM RENMENOCentrosDeDistribucion c
    ORDER BY c.CentroDeDistribucion;
END //
DELIMITER ;
