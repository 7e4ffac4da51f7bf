-- Adds a cash voucher (evdeRia.clsMantValesDeCaja.GrabarDatosValeDeCaja, from aviValeDeCaja); the number is the next
-- one of the register. One row with Resultado 'OK' and the new number in Llave; no row when it fails (the caller then
-- tells the user that the voucher was not recorded).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarValeDeCaja(IN Almacen INT, IN Caja INT, IN NombreDelCliente VARCHAR(60),
                                                IN Concepto VARCHAR(100), IN Valor DOUBLE, IN Fecha VARCHAR(10),
                                                IN Hora VARCHAR(8), IN Usuario VARCHAR(20))
BEGIN
    DECLARE Nuevo INT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        SELECT 'ERROR' AS Resultado, 0 AS Llave FROM DUAL WHERE FALSE;
    END;
    START TRANSACTION;
    SELECT COALESCE(MAX(v.`Vale de caja`), 0) + 1 INTO Nuevo
    FROM AVI003VDC v WHERE v.Almacen = Almacen AND v.Caja = Caja FOR UPDATE;
    INSERT INTO AVI003VDC (Almacen, Caja, `Vale de caja`, `Nombre del cliente`, Concepto, Valor, Fecha, Hora, Usuario, Activo)
    VALUES (Almacen, Caja, Nuevo, TRIM(NombreDelCliente), TRIM(Concepto), ROUND(Valor, 2), Fecha, Hora, TRIM(Usuario), TRUE);
    COMMIT;
    SELECT 'OK' AS Resultado, Nuevo AS Llave;
END //
DELIMITER ;
