-- Opens a new sale at a register: the header with the next operation number of the store and register, today's date
-- and time and the cashier (evdeRia.clsMantOpCaja.GrabarVenta; clsVentas.ucCaja asks for it with the first line of a
-- sale, or when a quotation becomes a sale). The number is today's yyyyMMdd and a four-digit count (brariLia reads the
-- sale's date from its first eight digits), or the register's last number plus one when that is higher. Status row:
-- Resultado 'OK' with the number in Operacion, or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarVenta(IN Almacen INT, IN Caja INT, IN Usuario VARCHAR(15))
BEGIN
    DECLARE vOperacion BIGINT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Operacion, Mensaje AS `Codigo de error`;
    END;
    SELECT GREATEST(COALESCE(MAX(v.Operacion), 0) + 1, CAST(DATE_FORMAT(CURDATE(), '%Y%m%d') AS INT) * 10000 + 1) INTO vOperacion
    FROM AVI028V01 v WHERE v.Almacen = Almacen AND v.Caja = Caja;
    INSERT INTO AVI028V01 (Almacen, Caja, Operacion, `Fecha de venta`, `Hora de venta`, Cliente, Vendedor, Usuario, `Fecha de actualizacion`)
    VALUES (Almacen, Caja, vOperacion, DATE_FORMAT(CURDATE(), '%Y/%m/%d'), DATE_FORMAT(CURTIME(), '%H:%i:%s'), 0, 0, TRIM(Usuario), CURDATE());
    SELECT 'OK' AS Resultado, vOperacion AS Operacion, '' AS `Codigo de error`;
END //
DELIMITER ;
