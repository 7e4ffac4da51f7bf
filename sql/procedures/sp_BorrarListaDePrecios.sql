-- Deletes a price list with the prices and taxes of every product in it (evdeRia.clsMantListasDePrecios.
-- BorrarListaDePrecios, the "Borrar" column of quabeLio's list grid). Status row: Resultado 'OK', or 'ERROR' with the
-- reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarListaDePrecios(IN Lista INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        ROLLBACK;
        SELECT 'ERROR' AS Resultado, Lista AS Llave, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    DELETE FROM AVI010PLI WHERE AVI010PLI.Lista = Lista;
    DELETE FROM AVI010PLP WHERE AVI010PLP.Lista = Lista;
    DELETE FROM AVI015PLP WHERE AVI015PLP.Lista = Lista;
    COMMIT;
    SELECT 'OK' AS Resultado, Lista AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
