-- The number the next store gets, in Almacen (evdeRia.clsMantAlmacenes.ConsecutivoAlmacenes, norraNix.ucAlmacen's Nuevo).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsecutivoAlmacen()
BEGIN
    SELECT CAST(COALESCE(MAX(a.Almacen), 0) + 1 AS SIGNED) AS Almacen
    FROM AVI002ALM a;
END //
DELIMITER ;
