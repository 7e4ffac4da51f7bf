-- The customs entries (pedimentos) of the lines of a sale (evdeRia.clsFacturacion.DSDatosParaFacturar, table AduanaXConcepto).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosAduanaPorConcepto(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT a.Secuencia, a.NumeroPedimento
    FROM AVI028ADU a
    WHERE a.Almacen = Almacen AND a.Caja = Caja AND a.Operacion = Operacion
    ORDER BY a.Secuencia;
END //
DELIMITER ;
