-- Records the payment taken at the register for a sale (evdeRia.clsMantPagos.GrabarPago; clsVentas.ucCaja.RegistrarVenta
-- with Consecutivo 0): what was due, what was handed in cash, vouchers, foreign currency, documents and credit notes, and
-- the change; a payment taken again replaces it. MetodoDePago (SAT PUE / PPD) is not kept: sp_DatosPago gives it from the
-- sale. Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPago(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT, IN TotalAPagar DOUBLE,
    IN Importe DOUBLE, IN ImporteEnVales DOUBLE, IN ImporteEnMonedaExtranjera DOUBLE, IN ImporteEnDocumentos DOUBLE,
    IN ImporteEnDocumentosInternos DOUBLE, IN CambioEntregado DOUBLE, IN CambioEntregadoEnDocumentosInternos DOUBLE,
    IN FechaDelPago VARCHAR(10), IN HoraDelPago VARCHAR(8), IN MetodoDePago VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI025PAG (Almacen, Caja, Operacion, Consecutivo, `Total a pagar`, `Total pagado`, `Cambio entregado`, Importe,
                            `Importe en vales`, `Importe en moneda extranjera`, `Importe en documentos`, `Importe en documentos internos`,
                            `Fecha del pago`, `Hora del pago`)
    VALUES (Almacen, Caja, Operacion, Consecutivo, COALESCE(TotalAPagar, 0),
            COALESCE(Importe, 0) + COALESCE(ImporteEnVales, 0) + COALESCE(ImporteEnMonedaExtranjera, 0) + COALESCE(ImporteEnDocumentos, 0)
            + COALESCE(ImporteEnDocumentosInternos, 0),
            COALESCE(CambioEntregado, 0), COALESCE(Importe, 0), COALESCE(ImporteEnVales, 0), COALESCE(ImporteEnMonedaExtranjera, 0),
            COALESCE(ImporteEnDocumentos, 0), COALESCE(ImporteEnDocumentosInternos, 0), FechaDelPago, HoraDelPago);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
