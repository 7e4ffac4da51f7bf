-- Writes one line of a legend (evdeRia.clsMantLeyendas.ActualizarDatosLeyenda): Renglon 0 adds it after the
-- last line, another Renglon writes that line. Status row: Resultado 'OK' and the line's number in Llave, or
-- 'NOK' with the reason in "Codigo de error" (no such legend, or the text does not fit).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizarDatosLeyenda(IN Leyenda INT, IN Renglon INT, IN Descripcion VARCHAR(40))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE Numero INT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Renglon AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI021LEY l WHERE l.Leyenda = Leyenda) THEN
        SELECT 'NOK' AS Resultado, Renglon AS Llave, 'La leyenda no existe' AS `Codigo de error`;
    ELSE
        SET Numero = Renglon;
        IF Numero = 0 THEN
            SELECT COALESCE(MAX(r.Renglon), 0) + 1 INTO Numero FROM AVI021REN r WHERE r.Leyenda = Leyenda;
        END IF;
        INSERT INTO AVI021REN (Leyenda, Renglon, Descripcion) VALUES (Leyenda, Numero, Descripcion)
        ON DUPLICATE KEY UPDATE Descripcion = VALUES(Descripcion);
        SELECT 'OK' AS Resultado, Numero AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
