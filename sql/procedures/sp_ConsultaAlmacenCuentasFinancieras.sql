-- A store's bank accounts with the bank's name (evdeRia.clsMantAlmacenes.ConsultaCuentasFinancieras, norraNix.ucAlmacen).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaAlmacenCuentasFinancieras(IN Almacen INT)
BEGIN
    SELECT f.Registro, f.Banco, b.Descripcion AS Nombre, f.RFC, f.Cuenta
    FROM AVI002CFI f
    LEFT JOIN AVI012BAN b ON b.Banco = f.Banco
    WHERE f.Almacen = Almacen
    ORDER BY f.Registro;
END //
DELIMITER ;
