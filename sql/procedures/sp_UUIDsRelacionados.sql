-- Relates the invoice of a sale to another CFDI (evdeRia.clsMantOpCaja.UUIDsRelacionados; clsVentas.ucCaja before
-- invoicing, one call per CFDI picked, Consecutivo its place in the list): the SAT c_TipoRelacion, the related sale Alm, Cja,
-- Ope and its UUID; the place is replaced when written again. Status row: Resultado 'OK', or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_UUIDsRelacionados(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Consecutivo INT, IN TipoDeRelacion CHAR(2),
    IN Alm INT, IN Cja INT, IN Ope BIGINT, IN UUID VARCHAR(50))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Mensaje AS `Codigo de error`;
    END;
    DELETE FROM AVI028UUID WHERE AVI028UUID.Almacen = Almacen AND AVI028UUID.Caja = Caja AND AVI028UUID.Operacion = Operacion
                             AND AVI028UUID.Consecutivo = Consecutivo;
    INSERT INTO AVI028UUID (Almacen, Caja, Operacion, Consecutivo, TipoDeRelacion, Alm, Cja, Ope, UUID)
    VALUES (Almacen, Caja, Operacion, Consecutivo, TRIM(TipoDeRelacion), Alm, Cja, Ope, TRIM(UUID));
    SELECT 'OK' AS Resultado, '' AS `Codigo de error`;
END //
DELIMITER ;
