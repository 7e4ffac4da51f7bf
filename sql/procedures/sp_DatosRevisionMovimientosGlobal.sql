-- Sales of a store to review (evdeRia.clsMantOpCaja.DatosRevisionMovimientosGlobal, clsRevisionDeVentas): of one day
-- (SeleccionarPor 'D', FechaInicial), a range ('R', FechaInicial to FechaFinal; yyyy/MM/dd) or a month ('M', AñoMes yyyy/MM),
-- of one register or of all (Caja 0), by the sale's date. ProcesarPor 'V': a row per sale; 'P': a row per line of a sale.
-- Impuestos are the withheld plus the transferred taxes; Total adds them and the exempt contribution to the amount, as
-- sp_RVDVentasDiarias does.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosRevisionMovimientosGlobal(IN SeleccionarPor VARCHAR(1), IN ProcesarPor VARCHAR(1),
                                                             IN FechaInicial VARCHAR(10), IN FechaFinal VARCHAR(10),
                                                             IN `AñoMes` VARCHAR(7), IN Almacen INT, IN Caja INT)
BEGIN
    DECLARE Desde VARCHAR(10) DEFAULT REPLACE(FechaInicial, '-', '/');
    DECLARE Hasta VARCHAR(10) DEFAULT REPLACE(FechaFinal, '-', '/');
    IF SeleccionarPor = 'D' THEN
        SET Hasta = Desde;
    ELSEIF SeleccionarPor = 'M' THEN
        SET Desde = CONCAT(REPLACE(`AñoMes`, '-', '/'), '/01'), Hasta = CONCAT(REPLACE(`AñoMes`, '-', '/'), '/31');
    END IF;

    IF ProcesarPor = 'P' THEN
        SELECT v.Almacen, v.Caja, v.Operacion, d.Secuencia, d.Producto, d.Descripcion, d.Cantidad,
               d.`Importe de venta` AS SubTotal, d.`Impuestos retenidos` + d.`Impuestos trasladados` AS Impuestos,
               d.`Importe de descuento` AS Descuento,
               d.`Importe de venta` + d.`Impuestos retenidos` + d.`Impuestos trasladados` + d.`Importe de aportacion excenta` AS Total
        FROM AVI028V01 v
        JOIN AVI028V02 d ON d.Almacen = v.Almacen AND d.Caja = v.Caja AND d.Operacion = v.Operacion
        WHERE v.Almacen = Almacen AND (Caja = 0 OR v.Caja = Caja)
          AND REPLACE(v.`Fecha de venta`, '-', '/') BETWEEN Desde AND Hasta
        ORDER BY v.`Fecha de venta`, v.Caja, v.Operacion, d.Secuencia;
    ELSE
        SELECT v.Almacen, v.Caja, v.Operacion,
               v.`Global de importe de venta` AS SubTotal,
               v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados` AS Impuestos,
               v.`Global importe de descuento` AS Descuento,
               v.`Global de importe de venta` + v.`Total de impuestos retenidos` + v.`Total de impuestos trasladados`
                   + v.`Global de aportacion excenta` AS Total
        FROM AVI028V01 v
        WHERE v.Almacen = Almacen AND (Caja = 0 OR v.Caja = Caja)
          AND REPLACE(v.`Fecha de venta`, '-', '/') BETWEEN Desde AND Hasta
        ORDER BY v.`Fecha de venta`, v.Caja, v.Operacion;
    END IF;
END //
DELIMITER ;
