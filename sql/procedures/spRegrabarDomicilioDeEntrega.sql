-- Saves the delivery address of a sale, replacing the one it had (evdeRia.clsMantOpCaja.RegrabarDomicilioDeEntrega, from
-- clsImprimirNota's frmDomicilioDeEntrega). Status row: Resultado 'OK', or 'NOK' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE spRegrabarDomicilioDeEntrega(IN Almacen INT, IN Caja INT, IN Operacion BIGINT,
    IN Domicilio VARCHAR(254), IN EntreCalles VARCHAR(254), IN Colonia VARCHAR(254), IN Municipio VARCHAR(100),
    IN Estado VARCHAR(60), IN Referencia VARCHAR(254), IN Recibe VARCHAR(254), IN Observaciones VARCHAR(254))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI028DDE (Almacen, Caja, Operacion, Domicilio, `Entre calles`, Colonia, Municipio, Estado, Referencia,
                            Recibe, Observaciones)
    VALUES (Almacen, Caja, Operacion, Domicilio, EntreCalles, Colonia, Municipio, Estado, Referencia, Recibe, Observaciones);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
