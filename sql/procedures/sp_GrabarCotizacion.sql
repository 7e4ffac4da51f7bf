-- Opens a new quotation in a store: the header with the next quotation number of the store, today's date and time and the
-- user (evdeRia.clsMantCotizaciones.GrabarCotizacion; clsVentas.ucCotizador with the first line of a quotation). Status
-- row: Resultado 'OK' with the number in Operacion, or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCotizacion(IN Almacen INT, IN Usuario VARCHAR(15))
BEGIN
    DECLARE vOperacion BIGINT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Operacion, Mensaje AS `Codigo de error`;
    END;
    SELECT COALESCE(MAX(c.Operacion), 0) + 1 INTO vOperacion FROM AVI028C01 c WHERE c.Almacen = Almacen;
    INSERT INTO AVI028C01 (Almacen, Operacion, Cliente, Vendedor, Usuario) VALUES (Almacen, vOperacion, 0, 0, TRIM(Usuario));
    SELECT 'OK' AS Resultado, vOperacion AS Operacion, '' AS `Codigo de error`;
END //
DELIMITER ;
