-- The foreign currency handed for an instalment, a row per line of clsCapturarPago's dialog (AVI025PME of the instalment's payment), as
-- sp_DatosMonedaExtranjeraDePago gives it for a sale (DSDatosParaFacturar40PPD, table MonedasDePago): amount, SAT c_Moneda,
-- exchange rate, value in pesos, decimals; no row when none was.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMonedaExtranjeraDePago40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT l.Importe, m.Clave AS Moneda, l.`Valor de cambio` AS TipoDeCambio, l.ValorMXN, 2 AS Decimales
    FROM AVI044COB b
    JOIN AVI025PME l ON l.Almacen = b.Almacen AND l.Caja = b.Caja AND l.Operacion = b.Operacion AND l.Consecutivo = b.NumeroDeAbono
    JOIN AVI011MON m ON m.`Tipo de moneda` = l.`Tipo de moneda`
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono AND l.Importe > 0
    ORDER BY l.Secuencia;
END //
DELIMITER ;
