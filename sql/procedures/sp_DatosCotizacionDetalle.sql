-- The lines of a quotation with the SAT keys of their products (evdeRia.clsFacturacion.DSDatosParaTraslado, table CotizacionDetalle:
-- the concepts of clsFactura's CFDI 3.3 transfer voucher). Precio unitario is without taxes; Importe de descuento is per unit; Moneda is the
-- line's currency (the product's, else MXN).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosCotizacionDetalle(IN Almacen INT, IN Operacion BIGINT)
BEGIN
    SELECT d.Secuencia, d.Producto, d.Descripcion, d.Cantidad, d.Unidad, d.`Precio unitario`, d.`Importe de descuento`,
           COALESCE(d.ClaveProdServ, p.ClaveProdServ) AS ClaveProdServ, COALESCE(d.ClaveUnidad, p.ClaveUnidad) AS ClaveUnidad,
           COALESCE(d.TipoDeMoneda, p.Moneda, 'MXN') AS Moneda
    FROM AVI028C02 d
    LEFT JOIN AVI010PRO p ON p.Producto = d.Producto
    WHERE d.Almacen = Almacen AND d.Operacion = Operacion
    ORDER BY d.Secuencia;
END //
DELIMITER ;
