-- The foreign currency handed in a payment of a sale: amount, SAT c_Moneda, exchange rate and its value in pesos
-- (evdeRia.clsFacturacion.DSDatosParaFacturar, table MonedasDePago of 020_clsFactura); no row when none was.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMonedaExtranjeraDePago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT)
BEGIN
    SELECT p.`Importe en moneda extranjera` AS Importe, m.Clave AS Moneda, p.`Valor de cambio` AS TipoDeCambio,
           ROUND(p.`Importe en moneda extranjera` * p.`Valor de cambio`, 2) AS ValorMXN, 2 AS Decimales
    FROM AVI025PAG p
    JOIN AVI011MON m ON m.`Tipo de moneda` = p.`Tipo de moneda`
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion AND p.Consecutivo = Consecutivo
      AND p.`Importe en moneda extranjera` > 0;
END //
DELIMITER ;
