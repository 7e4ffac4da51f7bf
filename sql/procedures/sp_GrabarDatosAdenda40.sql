-- Keeps the addenda text of a CFDI 4.0 of a sale (evdeRia.clsMantCFDI40.GrabarDatosAdenda40). Status row: Resultado 'OK', or 'ERROR'
-- with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarDatosAdenda40(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT, IN Adenda VARCHAR(4000))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO Adenda40 (Almacen, Caja, Operacion, Consecutivo, Adenda) VALUES (Almacen, Caja, Operacion, Consecutivo, Adenda);
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
