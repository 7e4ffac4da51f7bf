-- Adds a price-list percentage (evdeRia.clsMantPorcGenerales.GrabarPorcGenerales); the database gives the number:
-- the first list is 0, the base list, whose percentage is always 0.00; later ones follow the highest number.
-- Status row: Resultado 'OK' and the list number in Llave, or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarPorcGenerales(IN Descripcion VARCHAR(100), IN Porcentaje DOUBLE, IN Signo CHAR(1),
    IN OpcionDePrecio BOOLEAN, IN CantidadDeProducto DOUBLE, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE Nueva INT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    SELECT COALESCE(MAX(p.Lista) + 1, 0) INTO Nueva FROM AVI015PLP p;
    INSERT INTO AVI015PLP (Lista, Descripcion, Porcentaje, Signo, `Mostrar como opcion de precio`, `Cantidad de producto`,
                           Usuario, `Fecha de actualizacion`)
    VALUES (Nueva, Descripcion, IF(Nueva = 0, 0, Porcentaje), Signo, OpcionDePrecio, CantidadDeProducto,
            Usuario, FechaDeActualizacion);
    SELECT 'OK' AS Resultado, Nueva AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
