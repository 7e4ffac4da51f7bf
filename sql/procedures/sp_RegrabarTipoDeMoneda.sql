-- Changes a currency type's data, user and date (evdeRia.clsMantTpoDeMoneda.RegrabarDatosTipoDeMoneda).
-- Status row: Resultado 'OK', or 'NOK' with the reason in "Codigo de error"; Llave is the number. Its SAT key comes by the new
-- description, as in sp_GrabarTipoDeMoneda; a description that fits no SAT currency keeps the key it had.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarTipoDeMoneda(IN TipoDeMoneda INT, IN Descripcion VARCHAR(30), IN ValorDeCambioCompra DOUBLE, IN ValorDeCambio DOUBLE,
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
    IF NOT EXISTS (SELECT 1 FROM AVI011MON m WHERE m.`Tipo de moneda` = TipoDeMoneda) THEN
        SELECT 'NOK' AS Resultado, TipoDeMoneda AS Llave, 'El tipo de moneda no existe' AS `Codigo de error`;
    ELSE
        SELECT s.Moneda INTO vClave FROM SAT.SATMoneda s WHERE s.Descripcion LIKE CONCAT(TRIM(Descripcion), '%')
            AND NOT EXISTS (SELECT 1 FROM AVI011MON o WHERE o.Clave = s.Moneda AND o.`Tipo de moneda` <> TipoDeMoneda) LIMIT 1;
        UPDATE AVI011MON m
        SET m.Descripcion = Descripcion, m.`Valor de cambio compra` = ValorDeCambioCompra, m.`Valor de cambio` = ValorDeCambio,
            m.`Billete 1` = Billete1, m.`Billete 2` = Billete2, m.`Billete 3` = Billete3, m.`Billete 4` = Billete4, m.`Billete 5` = Billete5, m.`Billete 6` = Billete6, m.`Billete 7` = Billete7, m.`Billete 8` = Billete8, m.`Billete 9` = Billete9, m.`Billete 10` = Billete10,
            m.`Moneda 1` = Moneda1, m.`Moneda 2` = Moneda2, m.`Moneda 3` = Moneda3, m.`Moneda 4` = Moneda4, m.`Moneda 5` = Moneda5, m.`Moneda 6` = Moneda6, m.`Moneda 7` = Moneda7, m.`Moneda 8` = Moneda8, m.`Moneda 9` = Moneda9, m.`Moneda 10` = Moneda10,
            m.`Valor significativo` = ValorSignificativo, m.Usuario = Usuario, m.`Fecha de actualizacion` = FechaDeActualizacion,
            m.Clave = COALESCE(vClave, m.Clave)
        WHERE m.`Tipo de moneda` = TipoDeMoneda;
        SELECT 'OK' AS Resultado, TipoDeMoneda AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
