-- The issuer of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.RegrabarDatosEmisor33, clsFactura.clsFactura33). Status row as
-- sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisor33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Emisor_numero INT, IN Emisor_rfc VARCHAR(13), IN Emisor_nombre VARCHAR(256), IN Emisor_RegimenFiscal VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante33 c
    SET c.Emisor_numero = Emisor_numero, c.Emisor_rfc = Emisor_rfc, c.Emisor_nombre = Emisor_nombre, c.Emisor_RegimenFiscal = Emisor_RegimenFiscal
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
