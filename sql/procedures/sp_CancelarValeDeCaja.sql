-- Cancels a cash voucher (evdeRia.clsMantValesDeCaja.CancelarValeDeCaja, from aviValeDeCaja): it is kept with Activo
-- off, so the closing report (sp_CDCValesDeCaja) no longer takes it out of the cash. A voucher already cancelled is not
-- cancelled again. Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_CancelarValeDeCaja(IN Almacen INT, IN Caja INT, IN ValeDeCaja INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, ValeDeCaja AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI003VDC v WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Vale de caja` = ValeDeCaja) THEN
        SELECT 'ERROR' AS Resultado, ValeDeCaja AS Llave, 'El vale de caja no existe' AS `Codigo de error`;
    ELSEIF NOT (SELECT v.Activo FROM AVI003VDC v
                WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Vale de caja` = ValeDeCaja) THEN
        SELECT 'ERROR' AS Resultado, ValeDeCaja AS Llave, 'El vale de caja ya estaba cancelado' AS `Codigo de error`;
    ELSE
        UPDATE AVI003VDC v SET v.Activo = FALSE
        WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Vale de caja` = ValeDeCaja;
        SELECT 'OK' AS Resultado, ValeDeCaja AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
