-- Saves one line of a credit note in AVI027NDD (evdeRia.clsMantNotasDeCredito.GrabarDetalleNotaDeCredito, aviNotaDeCredito: one line
-- per credited invoice, with its UUID and its share of the invoice in PVNDC). Status row: Resultado 'OK', or 'NOK' with the message in
-- "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDetalleNotaDeCredito(IN NotaDeCredito INT, IN Consecutivo INT, IN Almacen INT, IN Caja INT,
    IN Operacion BIGINT, IN Secuencia INT, IN Cantidad DOUBLE, IN Unidad VARCHAR(50), IN noIdentificacion VARCHAR(256),
    IN Descripcion VARCHAR(100), IN Importe DOUBLE, IN FormaDePago VARCHAR(2), IN ClaveProdServ VARCHAR(8), IN ClaveUnidad VARCHAR(5),
    IN Descuento DOUBLE, IN ObjetoImp VARCHAR(2), IN UUID VARCHAR(36), IN PVNDC DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI027NDD (`Nota de credito`, Consecutivo, Almacen, Caja, Operacion, Secuencia, Cantidad, Unidad, NoIdentificacion,
        Descripcion, Importe, FormaDePago, ClaveProdServ, ClaveUnidad, Descuento, ObjetoImp, UUID, PVNDC)
    VALUES (NotaDeCredito, Consecutivo, Almacen, Caja, Operacion, Secuencia, COALESCE(Cantidad, 0), Unidad, noIdentificacion,
        TRIM(COALESCE(Descripcion, '')), COALESCE(Importe, 0), FormaDePago, ClaveProdServ, ClaveUnidad, COALESCE(Descuento, 0), ObjetoImp,
        UUID, COALESCE(PVNDC, 0));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
