-- The InformacionGlobal of the CFDI 4.0 of a credit note (evdeRia.clsMantNDC40.GrabarInformacionGlobalNDC40, clsFactura.clsNotaDeCredito40).
-- Status row as sp_GrabarDatosComprobanteNDC40.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarInformacionGlobalNDC40(IN NotaDeCredito INT,
    IN Periodicidad VARCHAR(2),
    IN Meses VARCHAR(2),
    IN `Año` VARCHAR(4))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE ComprobanteNDC40 c SET c.Periodicidad = Periodicidad, c.Meses = Meses, c.`Año` = `Año` WHERE c.NotaDeCredito = NotaDeCredito;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
