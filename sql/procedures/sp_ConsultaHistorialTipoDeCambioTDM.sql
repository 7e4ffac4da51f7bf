-- One currency type by its number, with its exchange rates (evdeRia.clsMantTpoDeMoneda.ConsultaDatosTipoDeMoneda,
-- clsConsTpoDeMoneda.ConsultaDatosTiposDeMoneda); no row when it does not exist. The last three columns repeat
-- the rates under the names that 019 ucCapturaDePago and 051 ucListasDePrecios read.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaHistorialTipoDeCambioTDM(IN TipoDeMoneda VARCHAR(3))
BEGIN
    SELECT m.*, m.`Valor de cambio compra` AS `Valor a la compra`,
           m.`Valor de cambio compra` AS ValorDeCompra, m.`Valor de cambio` AS ValorDeVenta
    FROM AVI011MON m
    WHERE m.`Tipo de moneda` = TipoDeMoneda;
END //
DELIMITER ;
