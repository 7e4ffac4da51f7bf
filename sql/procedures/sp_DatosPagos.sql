-- The payments of one sale, by Consecutivo, with the currency's description (evdeRia.clsMantPagos.DatosPagos;
-- garneLix.ucPagos fills its "Pagos" table with it).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPagos(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT p.Almacen, p.Caja, p.Operacion, p.Consecutivo, p.`Fecha programada`, p.`Total a pagar`,
           p.Importe, p.`Importe en vales`, p.`Importe en moneda extranjera`,
           p.`Tipo de moneda`, m.Descripcion AS DescripcionTipoDeMoneda, p.`Valor de cambio venta`, p.`Valor de cambio`,
           p.`Importe en documentos`, p.`Importe en documentos internos`, p.`Total pagado`, p.`Cambio entregado`
    FROM AVI025PAG p
    LEFT JOIN AVI011MON m ON m.`Tipo de moneda` = p.`Tipo de moneda`
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion
    ORDER BY p.Consecutivo;
END //
DELIMITER ;
