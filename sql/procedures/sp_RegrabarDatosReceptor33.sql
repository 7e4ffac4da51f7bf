-- The receiver of a CFDI 3.3 of a sale (evdeRia.clsMantCFDI33.RegrabarDatosReceptor33, clsFactura.clsFactura33): customer number, RFC,
-- name, country (ResidenciaFiscal), foreign tax id and SAT c_UsoCFDI. Status row as sp_GrabarDatosComprobante33.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosReceptor33(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT,
    IN Receptor_numero INT, IN Receptor_rfc VARCHAR(13), IN Receptor_nombre VARCHAR(256), IN Receptor_pais VARCHAR(50),
    IN Receptor_NumRegIdTrib VARCHAR(40), IN Receptor_UsoCFDI VARCHAR(3))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    UPDATE Comprobante33 c
    SET c.Receptor_numero = Receptor_numero, c.Receptor_rfc = Receptor_rfc, c.Receptor_nombre = Receptor_nombre,
        c.Receptor_pais = Receptor_pais, c.Receptor_NumRegIdTrib = Receptor_NumRegIdTrib, c.Receptor_UsoCFDI = Receptor_UsoCFDI
    WHERE c.Almacen = Almacen AND c.Caja = Caja AND c.Operacion = Operacion AND c.Consecutivo = Consecutivo;
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
