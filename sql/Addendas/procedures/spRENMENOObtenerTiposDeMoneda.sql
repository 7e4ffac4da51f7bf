-- Currencies for the RENMENO addenda (evdeRia.clsConsAddendaRenmeno.DSInformacionAddendaRenmeno, table "TDM").
DELIMITER //
CREATE OR REPLACE PROCEDURE spRENMENOObtenerTiposDeMoneda()
BEGIN
    SELECT m.TipoMoneda, m.Descripcion, m.TipoDeCambio
    FROM RENMENOTiposDeMoneda m
    ORDER BY m.Descripcion;
END //
DELIMITER ;
