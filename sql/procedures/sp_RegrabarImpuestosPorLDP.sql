-- Writes one tax of a product in a list, by kind (R/T) and sequence, adding the row or replacing it; a blank one
-- clears that place (evdeRia.clsMantImpuestos.RegrabarImpuestosPorLDP, called by clsCapturarPrecios.ucCapturarPrecios when saving).
-- Status row: Resultado 'OK', or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarImpuestosPorLDP(IN Producto VARCHAR(50), IN Lista INT, IN Secuencia INT,
    IN TipoDeImpuesto CHAR(1), IN ClaveImpuesto CHAR(3), IN Impuesto VARCHAR(50), IN Porcentaje INT, IN Tasa DOUBLE,
    IN ImpuestoCalculado DOUBLE, IN ImpuestoFijo DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI010PLI (Producto, Lista, Secuencia, `Tipo de impuesto`, ClaveImpuesto, Impuesto, Porcentaje, Tasa,
                            `Impuesto calculado`, `Impuesto fijo`)
    VALUES (TRIM(Producto), Lista, Secuencia, TipoDeImpuesto, TRIM(COALESCE(ClaveImpuesto, '')), TRIM(COALESCE(Impuesto, '')),
            COALESCE(Porcentaje, 0), COALESCE(Tasa, 0), COALESCE(ImpuestoCalculado, 0), COALESCE(ImpuestoFijo, 0));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
