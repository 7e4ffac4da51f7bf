-- The place where a CFDI 3.2 of a sale was issued (ExpedidoEn; evdeRia.clsMantCFDI32.RegrabarDatosEmisorEX32, clsFactura).
-- Status row as sp_RegrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosEmisorEX32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN EmisorEX_numero INT, IN EmisorEX_calle VARCHAR(256), IN EmisorEX_noExterior VARCHAR(10),
    IN EmisorEX_noInterior VARCHAR(10), IN EmisorEX_colonia VARCHAR(256), IN EmisorEX_localidad VARCHAR(256),
    IN EmisorEX_referencia VARCHAR(256), IN EmisorEX_municipio VARCHAR(256), IN EmisorEX_estado VARCHAR(50),
    IN EmisorEX_pais VARCHAR(50), IN EmisorEX_codigoPostal VARCHAR(5))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante32 c
    SET c.EmisorEX_numero = EmisorEX_numero, c.EmisorEX_calle = EmisorEX_calle, c.EmisorEX_noExterior = EmisorEX_noExterior,
        c.EmisorEX_noInterior = EmisorEX_noInterior, c.EmisorEX_colonia = EmisorEX_colonia,
        c.EmisorEX_localidad = EmisorEX_localidad, c.EmisorEX_referencia = EmisorEX_referencia,
        c.EmisorEX_municipio = EmisorEX_municipio, c.EmisorEX_estado = EmisorEX_estado, c.EmisorEX_pais = EmisorEX_pais,
        c.EmisorEX_codigoPostal = EmisorEX_codigoPostal
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
