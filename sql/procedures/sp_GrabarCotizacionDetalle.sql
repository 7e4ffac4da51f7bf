-- Writes one line of a quotation, adding it or replacing the one with its sequence, and brings the quotation's totals up to
-- its lines whose value counts (evdeRia.clsMantCotizaciones.GrabarCotizacionDetalle, through clsVentas
-- clsRegistrarProductoSP.ProcesarCotizacion). PrecioUnitario is without taxes, PrecioUnitarioCImp with them. Status row:
-- Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCotizacionDetalle(IN Almacen INT, IN Operacion BIGINT, IN Secuencia INT, IN Producto VARCHAR(50),
    IN ClaveProdServ VARCHAR(8), IN Descripcion VARCHAR(1000), IN Cantidad DOUBLE, IN Unidad VARCHAR(50), IN ClaveUnidad VARCHAR(5),
    IN TipoDeMoneda VARCHAR(3), IN PrecioUnitario DOUBLE, IN PrecioUnitarioCImp DOUBLE, IN ImpuestosRetenidos DOUBLE,
    IN ImpuestosTrasladados DOUBLE, IN ImporteDeDescuento DOUBLE, IN ImporteDeAportacionExcenta DOUBLE, IN ImporteDeCotizacion DOUBLE,
    IN ImporteDeCotizacionCImp DOUBLE, IN PorcentajeDeDescuento DOUBLE, IN ListaDePrecios INT, IN ValorSignificativo BOOLEAN,
    IN NumeroDeSerie BOOLEAN, IN ValorEnPuntos DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI028C02 (Almacen, Operacion, Secuencia, Producto, ClaveProdServ, Descripcion, Cantidad, Unidad, ClaveUnidad, TipoDeMoneda,
                           `Precio unitario`, `Precio unitario con impuestos`, `Impuestos retenidos`, `Impuestos trasladados`,
                           `Importe de descuento`, `Importe de aportacion excenta`, `Importe de cotizacion`, `Importe de cotizacion con impuestos`,
                           `Porcentaje de descuento`, `Lista de precios`, `Valor significativo`, `Numero de serie`, `Valor en puntos`)
    VALUES (Almacen, Operacion, Secuencia, TRIM(Producto), TRIM(ClaveProdServ), TRIM(Descripcion), COALESCE(Cantidad, 0), TRIM(Unidad),
            TRIM(ClaveUnidad), TRIM(TipoDeMoneda), COALESCE(PrecioUnitario, 0), COALESCE(PrecioUnitarioCImp, 0), COALESCE(ImpuestosRetenidos, 0),
            COALESCE(ImpuestosTrasladados, 0), COALESCE(ImporteDeDescuento, 0), COALESCE(ImporteDeAportacionExcenta, 0),
            COALESCE(ImporteDeCotizacion, 0), COALESCE(ImporteDeCotizacionCImp, 0), COALESCE(PorcentajeDeDescuento, 0),
            COALESCE(ListaDePrecios, 0), COALESCE(ValorSignificativo, 0), NumeroDeSerie, COALESCE(ValorEnPuntos, 0));
    CALL sp_TotalizarCotizacion(Almacen, Operacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
