-- Writes a product's price in one list, adding the row or replacing it (evdeRia.clsMantListasDePrecios.
-- RegrabarPrecioEnLDP, called by clsCapturarPrecios.ucCapturarPrecios for every list when saving). Dates come as yyyy-MM-dd or
-- dd/MM/yyyy text, empty for none. Status row: Resultado 'OK', or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarPrecioEnLDP(IN Producto VARCHAR(50), IN Lista INT,
    IN DiferenciaEnRelacionAListaBase DOUBLE, IN PrecioDeVenta DOUBLE, IN Descuento DOUBLE, IN ImpuestosRetenidos DOUBLE,
    IN ImpuestosTrasladados DOUBLE, IN AportacionLibre DOUBLE, IN HastaAgotarExistencias BOOLEAN,
    IN VigenciaDesde VARCHAR(10), IN VigenciaHasta VARCHAR(10), IN FechaDeActualizacion VARCHAR(10),
    IN ValorEnPuntos DOUBLE, IN CantidadInicialDeProductoParaPrecio DOUBLE, IN CantidadFinalDeProductoParaPrecio DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE Desde DATE DEFAULT CASE WHEN TRIM(VigenciaDesde) REGEXP '^[0-9]{4}-' THEN STR_TO_DATE(TRIM(VigenciaDesde), '%Y-%m-%d')
                                    WHEN TRIM(VigenciaDesde) REGEXP '^[0-9]{1,2}/' THEN STR_TO_DATE(TRIM(VigenciaDesde), '%d/%m/%Y') END;
    DECLARE Hasta DATE DEFAULT CASE WHEN TRIM(VigenciaHasta) REGEXP '^[0-9]{4}-' THEN STR_TO_DATE(TRIM(VigenciaHasta), '%Y-%m-%d')
                                    WHEN TRIM(VigenciaHasta) REGEXP '^[0-9]{1,2}/' THEN STR_TO_DATE(TRIM(VigenciaHasta), '%d/%m/%Y') END;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI010PLP (Producto, Lista, `Diferencia en relacion a lista base`, `Precio de venta`, Descuento,
                            `Impuestos retenidos`, `Impuestos trasladados`, `Aportacion libre`, `Hasta agotar existencias`,
                            `Vigencia desde`, `Vigencia hasta`, `Valor en puntos`, `Cantidad inicial de producto para precio`,
                            `Cantidad final de producto para precio`, `Fecha de actualizacion`)
    VALUES (TRIM(Producto), Lista, DiferenciaEnRelacionAListaBase, PrecioDeVenta, Descuento, ImpuestosRetenidos,
            ImpuestosTrasladados, AportacionLibre, COALESCE(HastaAgotarExistencias, 0),
            Desde, Hasta,
            ValorEnPuntos, CantidadInicialDeProductoParaPrecio, CantidadFinalDeProductoParaPrecio, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
