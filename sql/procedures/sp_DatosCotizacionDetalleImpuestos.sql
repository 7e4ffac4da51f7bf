-- The taxes of the lines of a quotation with their SAT keys (evdeRia.clsFacturacion.DSDatosParaTraslado, table CotizacionImpuestos of
-- clsFactura's transfer voucher): Tipo de impuesto R (withheld) or T (transferred), Tasa in percent, and the c_TipoFactor of the store's tax
-- of that key, type and rate (Tasa when there is none).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosCotizacionDetalleImpuestos(IN Almacen INT, IN Operacion BIGINT)
BEGIN
    SELECT t.Secuencia, t.`Tipo de impuesto`, t.Impuesto, t.ClaveImpuesto, t.Tasa, t.Porcentaje, t.Base, t.Importe,
           COALESCE((SELECT i.TipoFactor FROM AVI015IMP i WHERE i.ClaveImpuesto = t.ClaveImpuesto AND i.`Tipo de impuesto` = t.`Tipo de impuesto`
                     AND i.Porcentaje = t.Tasa LIMIT 1), 'Tasa') AS TipoFactor
    FROM AVI028CIT t
    WHERE t.Almacen = Almacen AND t.Operacion = Operacion
    ORDER BY t.Secuencia, t.`Tipo de impuesto`;
END //
DELIMITER ;
