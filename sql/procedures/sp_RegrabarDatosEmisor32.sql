-- The issuer of a CFDI 3.2 of a sale with its fiscal address (evdeRia.clsMantCFDI32.RegrabarDatosEmisor32, clsFactura).
-- Status row as sp_RegrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisor32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Emisor_numero INT, IN Emisor_rfc VARCHAR(13), IN Emisor_nombre VARCHAR(256), IN EmisorDF_calle VARCHAR(256),
    IN EmisorDF_noExterior VARCHAR(10), IN EmisorDF_noInterior VARCHAR(10), IN EmisorDF_colonia VARCHAR(256),
    IN EmisorDF_localidad VARCHAR(256), IN EmisorDF_referencia VARCHAR(256), IN EmisorDF_municipio VARCHAR(256),
    IN EmisorDF_estado VARCHAR(50), IN EmisorDF_pais VARCHAR(50), IN EmisorDF_codigoPostal VARCHAR(5),
    IN EmisorDF_telefono VARCHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante32 c
    SET c.Emisor_numero = Emisor_numero, c.Emisor_rfc = Emisor_rfc, c.Emisor_nombre = Emisor_nombre,
        c.EmisorDF_calle = EmisorDF_calle, c.EmisorDF_noExterior = EmisorDF_noExterior,
        c.EmisorDF_noInterior = EmisorDF_noInterior, c.EmisorDF_colonia = EmisorDF_colonia,
        c.EmisorDF_localidad = EmisorDF_localidad, c.EmisorDF_referencia = EmisorDF_referencia,
        c.EmisorDF_municipio = EmisorDF_municipio, c.EmisorDF_estado = EmisorDF_estado, c.EmisorDF_pais = EmisorDF_pais,
        c.EmisorDF_codigoPostal = EmisorDF_codigoPostal, c.EmisorDF_telefono = EmisorDF_telefono
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
