-- Writes one line of a sale, adding it or replacing the one with its sequence, and brings the sale's totals up to its
-- lines: amount without taxes, discount, taxes and exempt contribution of the lines whose value counts (Valor
-- significativo) (evdeRia.clsMantOpCaja.GrabarVentaDetalle, through clsVentas.clsRegistrarProductoSP.ProcesarVenta).
-- PrecioUnitario is without taxes, PrecioUnitarioCImp with them; the line keeps the currency it is sold in (TipoDeMoneda),
-- the product's SAT keys are read from the product itself. The line takes its quantity out of the store's stock
-- (AVI010EXI), and a line written again gives back what it took, as a cancelled sale gives its lines back
-- (sp_CancelarDescancelarVenta). Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarVentaDetalle(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Secuencia INT,
    IN Producto VARCHAR(50), IN ClaveProdServ VARCHAR(8), IN Descripcion VARCHAR(1000), IN Cantidad DOUBLE, IN Unidad VARCHAR(50),
    IN ClaveUnidad VARCHAR(5), IN TipoDeMoneda VARCHAR(3), IN PrecioUnitario DOUBLE, IN PrecioUnitarioCImp DOUBLE,
    IN ImpuestosRetenidos DOUBLE, IN ImpuestosTrasladados DOUBLE, IN ImporteDeDescuento DOUBLE, IN ImporteDeAportacionExcenta DOUBLE,
    IN ImporteDeVenta DOUBLE, IN ImporteDeVentaCImp DOUBLE, IN PorcentajeDeDescuento DOUBLE, IN ListaDePrecios INT,
    IN ValorSignificativo BOOLEAN, IN NumeroDeSerie VARCHAR(30), IN ValorEnPuntos DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE AVI010EXI e JOIN AVI028V02 d ON d.Producto = e.Producto
    SET e.Existencia = e.Existencia + d.Cantidad
    WHERE e.Almacen = Almacen AND d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.Secuencia = Secuencia;
    REPLACE INTO AVI028V02 (Almacen, Caja, Operacion, Secuencia, Producto, Descripcion, Cantidad, Unidad, `Precio unitario`,
                           `Precio unitario con impuestos`, `Importe de venta`, `Importe de venta con impuestos`, `Importe de descuento`,
                           `Numero de serie`, `Impuestos retenidos`, `Impuestos trasladados`, `Importe de aportacion excenta`,
                           `Valor significativo`, `Lista de precios`, `Puntos por venta`, Moneda)
    VALUES (Almacen, Caja, Operacion, Secuencia, TRIM(Producto), LEFT(TRIM(Descripcion), 100), COALESCE(Cantidad, 0),
            LEFT(TRIM(COALESCE(Unidad, '')), 20), COALESCE(PrecioUnitario, 0), COALESCE(PrecioUnitarioCImp, 0), COALESCE(ImporteDeVenta, 0),
            COALESCE(ImporteDeVentaCImp, 0), COALESCE(ImporteDeDescuento, 0), NULLIF(TRIM(NumeroDeSerie), ''),
            COALESCE(ImpuestosRetenidos, 0), COALESCE(ImpuestosTrasladados, 0), COALESCE(ImporteDeAportacionExcenta, 0),
            COALESCE(ValorSignificativo, 0), COALESCE(ListaDePrecios, 0), COALESCE(ValorEnPuntos, 0), NULLIF(TRIM(TipoDeMoneda), ''));
    UPDATE AVI010EXI e SET e.Existencia = e.Existencia - COALESCE(Cantidad, 0) WHERE e.Almacen = Almacen AND e.Producto = TRIM(Producto);
    UPDATE AVI028V01 v
    JOIN (SELECT SUM(d.`Importe de venta`) AS Venta, SUM(d.`Importe de descuento`) AS Descuento,
                 SUM(d.`Impuestos retenidos`) AS Retenidos, SUM(d.`Impuestos trasladados`) AS Trasladados,
                 SUM(d.`Importe de aportacion excenta`) AS Aportacion
          FROM AVI028V02 d
          WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion AND d.`Valor significativo` <> 0) t
    SET v.`Global de importe de venta` = COALESCE(t.Venta, 0), v.`Global importe de descuento` = COALESCE(t.Descuento, 0),
        v.`Total de impuestos retenidos` = COALESCE(t.Retenidos, 0), v.`Total de impuestos trasladados` = COALESCE(t.Trasladados, 0),
        v.`Global de aportacion excenta` = COALESCE(t.Aportacion, 0)
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
