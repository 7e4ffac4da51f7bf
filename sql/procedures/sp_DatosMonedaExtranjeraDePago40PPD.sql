-- The foreign currency handed for an instalment, as sp_DatosMonedaExtranjeraDePago gives it for a sale (DSDatosParaFacturar40PPD,
-- table MonedasDePago): amount, SAT c_Moneda, exchange rate, value in pesos, decimals; no row when none was.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosMonedaExtranjeraDePago40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT p.`Importe en moneda extranjera` AS Importe, m.Clave AS Moneda, p.`Valor de cambio` AS TipoDeCambio,
           ROUND(p.`Importe en moneda extranjera` * p.`Valor de cambio`, 2) AS ValorMXN, 2 AS Decimales
    FROM AVI044COB b
    JOIN AVI025PAG p ON p.Almacen = b.Almacen AND p.Caja = b.Caja AND p.Operacion = b.Operacion AND p.Consecutivo = b.NumeroDeAbono
    JOIN AVI011MON m ON m.`Tipo de moneda` = p.`Tipo de moneda`
    WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono AND p.`Importe en moneda extranjera` > 0;
END //
DELIMITER ;
