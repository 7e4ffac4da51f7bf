-- After an instalment is paid (evdeRia.clsMantPagos.AjusteDeAbonosPorImporteDiferente; syroLia.ucCXCDiaria): when less than was due
-- was paid, the instalment is left due for what was paid and the shortfall goes to the next instalment ("El faltante se
-- agregará al siguiente abono", clsCapturarPago's capture), or to a new one due on the same date when it was the last. Status row:
-- Resultado 'OK' or 'NOK' with "Codigo de error"; Llave is the instalment that took the shortfall (0 when there was none).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_AjusteDeAbonosPorImporteDiferente(IN Credito INT, IN NumeroDeAbono INT, IN Usuario CHAR(15))
BEGIN
    DECLARE vFaltante DECIMAL(18,2);
    DECLARE vSiguiente INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT b.`Importe del cobro` - b.`Importe de abono` INTO vFaltante
    FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono LIMIT 1;
    IF vFaltante IS NULL THEN
        SELECT 'NOK' AS Resultado, 0 AS Llave, 'No existe el abono del credito' AS `Codigo de error`;
    ELSEIF vFaltante <= 0 THEN
        SELECT 'OK' AS Resultado, 0 AS Llave, '' AS `Codigo de error`;
    ELSE
        SELECT MIN(b.NumeroDeAbono) INTO vSiguiente FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono > NumeroDeAbono;
        IF vSiguiente IS NULL THEN
            SET vSiguiente = NumeroDeAbono + 1;
            INSERT INTO AVI044COB (Almacen, Caja, Operacion, Credito, NumeroDeAbono, `Fecha de cobro`, `Importe del cobro`, Usuario, `Fecha de actualizacion`)
            SELECT b.Almacen, b.Caja, b.Operacion, b.Credito, vSiguiente, b.`Fecha de cobro`, vFaltante, TRIM(Usuario), CURDATE()
            FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        ELSE
            UPDATE AVI044COB b SET b.`Importe del cobro` = b.`Importe del cobro` + vFaltante, b.Usuario = TRIM(Usuario),
                b.`Fecha de actualizacion` = CURDATE()
            WHERE b.Credito = Credito AND b.NumeroDeAbono = vSiguiente;
        END IF;
        UPDATE AVI044COB b SET b.`Importe del cobro` = b.`Importe de abono` WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        SELECT 'OK' AS Resultado, vSiguiente AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
