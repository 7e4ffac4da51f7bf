-- Removes a sale that was being captured, with its lines, taxes and payments, and gives what its lines took back to the
-- store's stock (AVI010EXI) (evdeRia.clsMantOpCaja.BorrarVenta; clsVentas.ucCaja, Cancelar). Status row: Resultado
-- 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE FROM AVI028IRT WHERE AVI028IRT.Almacen = Almacen AND AVI028IRT.Caja = Caja AND AVI028IRT.Operacion = Operacion;
    DELETE FROM AVI025PAG WHERE AVI025PAG.Almacen = Almacen AND AVI025PAG.Caja = Caja AND AVI025PAG.Operacion = Operacion;
    UPDATE AVI010EXI e
    JOIN (SELECT d.Producto, SUM(d.Cantidad) AS Cantidad FROM AVI028V02 d
          WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion GROUP BY d.Producto) s ON s.Producto = e.Producto
    SET e.Existencia = e.Existencia + s.Cantidad
    WHERE e.Almacen = Almacen;
    DELETE FROM AVI028V02 WHERE AVI028V02.Almacen = Almacen AND AVI028V02.Caja = Caja AND AVI028V02.Operacion = Operacion;
    DELETE FROM AVI028V01 WHERE AVI028V01.Almacen = Almacen AND AVI028V01.Caja = Caja AND AVI028V01.Operacion = Operacion;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
