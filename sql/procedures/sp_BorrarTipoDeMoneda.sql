-- Deletes a currency type (evdeRia.clsMantTpoDeMoneda.BorrarDatosTipoDeMoneda reads only the return value):
-- 0 when done, -2147217900 (the caller's "related to other tables") while payments (AVI025PAG, or their
-- foreign-currency lines AVI025PME) use it.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarTipoDeMoneda(IN TipoDeMoneda INT, OUT RETURN_VALUE INT)
BEGIN
    IF EXISTS (SELECT 1 FROM AVI025PAG p WHERE p.`Tipo de moneda` = TipoDeMoneda)
       OR EXISTS (SELECT 1 FROM AVI025PME l WHERE l.`Tipo de moneda` = TipoDeMoneda) THEN
        SET RETURN_VALUE = -2147217900;
    ELSE
        DELETE m FROM AVI011MON m WHERE m.`Tipo de moneda` = TipoDeMoneda;
        SET RETURN_VALUE = 0;
    END IF;
END //
DELIMITER ;
