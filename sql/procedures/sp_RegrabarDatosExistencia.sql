-- Saves a product's shelf, minimum and maximum stock and quantity on hand in a store, adding its row when it has
-- none (evdeRia.clsMantExistencias.RegrabarDatosExistencia, through quabeLio's frmGrabaEnSP). Status row: Resultado 'OK',
-- or 'ERROR' with the reason in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarDatosExistencia(IN Almacen INT, IN Producto VARCHAR(50), IN Anaquel VARCHAR(10),
    IN StockMinimo DOUBLE, IN StockMaximo DOUBLE, IN Existencia DOUBLE, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    INSERT INTO AVI010EXI (Almacen, Producto, Anaquel, `Stock minimo`, `Stock maximo`, Existencia, Usuario, `Fecha de actualizacion`)
    VALUES (Almacen, TRIM(Producto), Anaquel, StockMinimo, StockMaximo, Existencia, TRIM(Usuario), FechaDeActualizacion)
    ON DUPLICATE KEY UPDATE AVI010EXI.Anaquel = Anaquel, AVI010EXI.`Stock minimo` = StockMinimo, AVI010EXI.`Stock maximo` = StockMaximo,
        AVI010EXI.Existencia = Existencia, AVI010EXI.Usuario = TRIM(Usuario), AVI010EXI.`Fecha de actualizacion` = FechaDeActualizacion;
    SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
