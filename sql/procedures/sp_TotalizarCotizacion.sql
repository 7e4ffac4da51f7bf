-- Brings a quotation's totals (AVI028C01) up to its lines whose value counts; called by sp_GrabarCotizacionDetalle and
-- sp_BorrarCotizacionDetalle.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TotalizarCotizacion(IN Almacen INT, IN Operacion BIGINT)
BEGIN
    UPDATE AVI028C01 c
    LEFT JOIN (SELECT SUM(d.`Importe de cotizacion`) AS Importe, SUM(d.`Importe de descuento`) AS Descuento,
                      SUM(d.`Impuestos retenidos`) AS Retenidos, SUM(d.`Impuestos trasladados`) AS Trasladados,
                      SUM(d.`Importe de aportacion excenta`) AS Aportacion
               FROM AVI028C02 d
               WHERE d.Almacen = Almacen AND d.Operacion = Operacion AND d.`Valor significativo` <> 0) t ON 1 = 1
    SET c.`Global de importe de cotizacion` = COALESCE(t.Importe, 0), c.`Global importe de descuento` = COALESCE(t.Descuento, 0),
        c.`Total de impuestos retenidos` = COALESCE(t.Retenidos, 0), c.`Total de impuestos trasladados` = COALESCE(t.Trasladados, 0),
        c.`Global de aportacion excenta` = COALESCE(t.Aportacion, 0)
    WHERE c.Almacen = Almacen AND c.Operacion = Operacion;
END //
DELIMITER ;
