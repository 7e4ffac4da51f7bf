-- Sets the remarks of a sale, printed on its invoice (evdeRia.clsMantOpCaja.RegrabarObservacionesVenta; clsVentas when the
-- sale is paid). Status row: Resultado 'OK', or 'NOK' when the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarObservacionesVenta(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Observaciones VARCHAR(254))
BEGIN
    UPDATE AVI028V01 v SET v.Observaciones = NULLIF(TRIM(Observaciones), '')
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT IF(EXISTS (SELECT 1 FROM AVI028V01 x WHERE x.Almacen = Almacen AND x.Caja = Caja AND x.Operacion = Operacion), 'OK', 'NOK') AS Resultado,
           '' AS `Codigo de error`;
END //
DELIMITER ;
