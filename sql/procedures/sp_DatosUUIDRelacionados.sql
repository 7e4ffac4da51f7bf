-- The CFDIs that the invoice of a sale relates to: TipoDeRelacion and UUID (evdeRia.clsFacturacion.DSDatosParaFacturar,
-- table UUIDRelacionados of clsFactura); no row when it relates to none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosUUIDRelacionados(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT u.TipoDeRelacion, u.UUID, u.Alm, u.Cja, u.Ope
    FROM AVI028UUID u
    WHERE u.Almacen = Almacen AND u.Caja = Caja AND u.Operacion = Operacion
    ORDER BY u.UUID;
END //
DELIMITER ;
