-- Adds a currency type under the number the caller gives (evdeRia.clsMantTpoDeMoneda.GrabarDatosTipoDeMoneda).
-- Status row: Resultado 'OK' with the number in Llave, or 'NOK' with the message in "Codigo de error". Its SAT key (Clave, c_Moneda)
-- is that of the SAT currency whose description begins with its own (PESO: MXN, DOLAR: USD) and that no other currency holds.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarTipoDeMoneda(IN TipoDeMoneda INT, IN Descripcion VARCHAR(30), IN ValorDeCambioCompra DOUBLE, IN ValorDeCambio DOUBLE,
    IN Billete1 DOUBLE, IN Billete2 DOUBLE, IN Billete3 DOUBLE, IN Billete4 DOUBLE, IN Billete5 DOUBLE, IN Billete6 DOUBLE, IN Billete7 DOUBLE, IN Billete8 DOUBLE, IN Billete9 DOUBLE, IN Billete10 DOUBLE,
    IN Moneda1 DOUBLE, IN Moneda2 DOUBLE, IN Moneda3 DOUBLE, IN Moneda4 DOUBLE, IN Moneda5 DOUBLE, IN Moneda6 DOUBLE, IN Moneda7 DOUBLE, IN Moneda8 DOUBLE, IN Moneda9 DOUBLE, IN Moneda10 DOUBLE,
    IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10), IN ValorSignificativo BOOLEAN)
BEGIN
    DECLARE vClave CHAR(3);
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, TipoDeMoneda AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT s.Moneda INTO vClave FROM SAT.SATMoneda s
    WHERE s.Descripcion LIKE CONCAT(TRIM(Descripcion), '%') AND NOT EXISTS (SELECT 1 FROM AVI011MON o WHERE o.Clave = s.Moneda) LIMIT 1;
    INSERT INTO AVI011MON (`Tipo de moneda`, Descripcion, `Valor de cambio compra`, `Valor de cambio`,
        `Billete 1`, `Billete 2`, `Billete 3`, `Billete 4`, `Billete 5`, `Billete 6`, `Billete 7`, `Billete 8`, `Billete 9`, `Billete 10`,
        `Moneda 1`, `Moneda 2`, `Moneda 3`, `Moneda 4`, `Moneda 5`, `Moneda 6`, `Moneda 7`, `Moneda 8`, `Moneda 9`, `Moneda 10`,
        `Valor significativo`, Usuario, `Fecha de actualizacion`, Clave)
    VALUES (TipoDeMoneda, Descripcion, ValorDeCambioCompra, ValorDeCambio,
        Billete1, Billete2, Billete3, Billete4, Billete5, Billete6, Billete7, Billete8, Billete9, Billete10,
        Moneda1, Moneda2, Moneda3, Moneda4, Moneda5, Moneda6, Moneda7, Moneda8, Moneda9, Moneda10,
        ValorSignificativo, Usuario, FechaDeActualizacion, vClave);
    SELECT 'OK' AS Resultado, TipoDeMoneda AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
