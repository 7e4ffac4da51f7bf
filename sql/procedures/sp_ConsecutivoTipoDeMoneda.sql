-- The highest currency-type number, in "Tipo de moneda"; no row while there is none
-- (evdeRia.clsMantTpoDeMoneda.ConsecutivoTipoDeMoneda; AviBancos.ucTiposDeMoneda adds one for a new currency).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsecutivoTipoDeMoneda()
BEGIN
    SELECT m.`Tipo de moneda` FROM AVI011MON m ORDER BY m.`Tipo de moneda` DESC LIMIT 1;
END //
DELIMITER ;
