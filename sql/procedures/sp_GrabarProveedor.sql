-- Adds a supplier (evdeRia.clsMantProveedores.GrabarProveedor); no screen of the tree keeps suppliers, so the README
-- shows this call. The database gives the number (the Proveedor sent, 0, is not used); AVI014PRV keeps the name, RFC,
-- user and date, the columns that the parts read. Status row: Resultado 'OK' and the new number in Llave, or 'ERROR'
-- with the message in "Codigo de error", as sp_GrabarBanco answers.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarProveedor(IN Proveedor INT, IN Empresa VARCHAR(100), IN Nombre VARCHAR(60), IN RFC VARCHAR(15),
    IN Calle VARCHAR(60), IN NoExterior VARCHAR(10), IN NoInterior VARCHAR(10), IN Pais VARCHAR(2), IN Estado VARCHAR(2),
    IN Municipio VARCHAR(3), IN Colonia VARCHAR(254), IN Localidad VARCHAR(254), IN Referencia VARCHAR(254), IN CodigoPostal VARCHAR(5),
    IN PaginaWeb VARCHAR(100), IN eMail VARCHAR(100), IN Telefono1 VARCHAR(15), IN Telefono2 VARCHAR(15), IN Movil VARCHAR(15),
    IN Fax VARCHAR(15), IN CondicionDelCredito VARCHAR(10), IN PlazoDelCredito TINYINT, IN PeriodoDeTiempo INT, IN UltimaCompra VARCHAR(10),
    IN Banco INT, IN NumeroDeCuenta VARCHAR(20), IN ClabeBancaria VARCHAR(20), IN Bitacora TEXT, IN Activo BOOLEAN,
    IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI014PRV (Nombre, RFC, Usuario, `Fecha de actualizacion`)
    VALUES (Nombre, RFC, Usuario, COALESCE(FechaDeActualizacion, CURDATE()));
    SELECT 'OK' AS Resultado, CAST(LAST_INSERT_ID() AS SIGNED) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
