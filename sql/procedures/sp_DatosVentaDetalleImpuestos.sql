-- The taxes of the lines of a sale with their SAT keys (evdeRia.clsFacturacion.DSDatosParaFacturar, table VentaImpuestos of
-- clsFactura): Tipo de impuesto R (withheld) or T (transferred), Tasa and Porcentaje in percent.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVentaDetalleImpuestos(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT t.Secuencia, i.`Tipo de impuesto`, i.Impuesto, i.ClaveImpuesto, i.TipoFactor,
           i.Porcentaje AS Tasa, i.Porcentaje, t.Base, t.Importe
    FROM AVI028IRT t
    JOIN AVI015IMP i ON i.Llave = t.Llave
    WHERE t.Almacen = Almacen AND t.Caja = Caja AND t.Operacion = Operacion
    ORDER BY t.Secuencia, i.`Tipo de impuesto`, i.Llave;
END //
DELIMITER ;
