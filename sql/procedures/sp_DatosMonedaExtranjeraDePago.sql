-- The foreign currency handed in a payment of a sale, a row per line of clsCapturarPago's dialog (AVI025PME): amount, SAT c_Moneda,
-- exchange rate and its value in pesos (evdeRia.clsFacturacion.DSDatosParaFacturar, table MonedasDePago of clsFactura);
-- no row when none was.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMonedaExtranjeraDePago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT l.Importe, m.Clave AS Moneda, l.`Valor de cambio` AS TipoDeCambio, l.ValorMXN, 2 AS Decimales
    FROM AVI025PME l
    JOIN AVI011MON m ON m.`Tipo de moneda` = l.`Tipo de moneda`
    WHERE l.Almacen = Almacen AND l.Caja = Caja AND l.Operacion = Operacion AND l.Consecutivo = Consecutivo AND l.Importe > 0
    ORDER BY l.Secuencia;
END //
DELIMITER ;
