-- Deletes a legend and its lines (evdeRia.clsMantLeyendas.BorrarDatosLeyenda). Status row: Resultado 'OK',
-- or 'NOK' with the reason in "Codigo de error" (no such legend); Llave is the legend.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarLeyenda(IN Leyenda INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Leyenda AS Llave, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    DELETE r FROM AVI021REN r WHERE r.Leyenda = Leyenda;
    DELETE l FROM AVI021LEY l WHERE l.Leyenda = Leyenda;
    IF ROW_COUNT() = 0 THEN
        ROLLBACK;
        SELECT 'NOK' AS Resultado, Leyenda AS Llave, 'La leyenda no existe' AS `Codigo de error`;
    ELSE
        COMMIT;
        SELECT 'OK' AS Resultado, Leyenda AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
