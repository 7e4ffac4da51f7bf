-- Changes a price-list percentage (evdeRia.clsMantPorcGenerales.RegrabarPorcGenerales); as when it was added
-- (aviMantPorcGenerales.ucMantPorcGenerales.GrabarRegistro), a positive percentage with the sign '-' is kept negative.
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the list.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarPorcGenerales(IN Lista INT, IN Descripcion VARCHAR(100), IN Porcentaje DOUBLE,
    IN Signo CHAR(1), IN OpcionDePrecio BOOLEAN, IN CantidadDeProducto DOUBLE, IN Usuario VARCHAR(15),
    IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Lista AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI015PLP p WHERE p.Lista = Lista) THEN
        SELECT 'ERROR' AS Resultado, Lista AS Llave, 'La lista no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI015PLP p
        SET p.Descripcion = Descripcion, p.Porcentaje = IF(Porcentaje > 0 AND Signo = '-', -Porcentaje, Porcentaje),
            p.Signo = Signo,
            p.`Mostrar como opcion de precio` = OpcionDePrecio, p.`Cantidad de producto` = CantidadDeProducto,
            p.Usuario = Usuario, p.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE p.Lista = Lista;
        SELECT 'OK' AS Resultado, Lista AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
