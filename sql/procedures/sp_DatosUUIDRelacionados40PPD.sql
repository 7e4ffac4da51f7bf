-- The CFDIs the receipt of an instalment relates to (DSDatosParaFacturar40PPD, table UUIDRelacionados): those syroLia's
-- ucCXCDiaria wrote for the credit's sale just before (sp_UUIDsRelacionados): TipoDeRelacion and UUID; no row when none.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosUUIDRelacionados40PPD(IN Credito INT, IN NumeroDeAbono INT)
BEGIN
    SELECT u.TipoDeRelacion, u.UUID, u.Alm, u.Cja, u.Ope
    FROM AVI043CXC c
    JOIN AVI028UUID u ON u.Almacen = c.Almacen AND u.Caja = c.Caja AND u.Operacion = c.Operacion
    WHERE c.Credito = Credito
    ORDER BY u.Consecutivo;
END //
DELIMITER ;
