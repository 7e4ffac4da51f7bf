-- Deletes one bank account of a store (evdeRia.clsMantAlmacenes.BorrarCuentaFinanciera, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store has no such account.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarAlmacenCuentaFinanciera(IN Almacen INT, IN Registro INT)
BEGIN
    DELETE FROM AVI002CFI WHERE AVI002CFI.Almacen = Almacen AND AVI002CFI.Registro = Registro;
    SELECT IF(ROW_COUNT() > 0, 'OK', 'NOK') AS Resultado;
END //
DELIMITER ;
