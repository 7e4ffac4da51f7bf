-- The receiver of a CFDI 3.2 of a sale with its address (evdeRia.clsMantCFDI32.RegrabarDatosReceptor32, clsFactura). Status
-- row as sp_RegrabarDatosComprobante32.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosReceptor32(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Receptor_numero INT, IN Receptor_rfc VARCHAR(13), IN Receptor_nombre VARCHAR(256), IN Receptor_calle VARCHAR(256),
    IN Receptor_noExterior VARCHAR(10), IN Receptor_noInterior VARCHAR(10), IN Receptor_colonia VARCHAR(256),
    IN Receptor_localidad VARCHAR(256), IN Receptor_referencia VARCHAR(256), IN Receptor_municipio VARCHAR(256),
    IN Receptor_estado VARCHAR(50), IN Receptor_pais VARCHAR(50), IN Receptor_codigoPostal VARCHAR(5),
    IN Receptor_telefono VARCHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante32 c
    SET c.Receptor_numero = Receptor_numero, c.Receptor_rfc = Receptor_rfc, c.Receptor_nombre = Receptor_nombre,
        c.Receptor_calle = Receptor_calle, c.Receptor_noExterior = Receptor_noExterior,
        c.Receptor_noInterior = Receptor_noInterior, c.Receptor_colonia = Receptor_colonia,
        c.Receptor_localidad = Receptor_localidad, c.Receptor_referencia = Receptor_referencia,
        c.Receptor_municipio = Receptor_municipio, c.Receptor_estado = Receptor_estado, c.Receptor_pais = Receptor_pais,
        c.Receptor_codigoPostal = Receptor_codigoPostal, c.Receptor_telefono = Receptor_telefono
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
