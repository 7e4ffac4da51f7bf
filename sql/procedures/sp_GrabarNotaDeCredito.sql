-- Saves a credit note's header in AVI027NDC (evdeRia.clsMantNotasDeCredito.GrabarDatosNotaDeCredito, aviNotaDeCredito): NotaDeCredito 0
-- takes the next number, any other rewrites that note. Status row: Resultado 'OK' with the note's number in Llave, or 'NOK' with the
-- message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarNotaDeCredito(IN NotaDeCredito INT, IN Descripcion VARCHAR(100), IN AlmacenOrigen INT,
    IN CajaOrigen INT, IN OperacionOrigen BIGINT, IN Cliente INT, IN Fecha VARCHAR(10), IN Hora VARCHAR(8), IN Total DOUBLE,
    IN NotaPorSobrante INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI027NDC (`Nota de credito`, Descripcion, `Almacen origen`, `Caja origen`, `Operacion origen`, Cliente, Fecha, Hora,
        Valor, `Nota por sobrante`)
    VALUES (NULLIF(NotaDeCredito, 0), TRIM(Descripcion), AlmacenOrigen, CajaOrigen, OperacionOrigen, Cliente, Fecha, Hora, Total,
        COALESCE(NotaPorSobrante, 0));
    SELECT 'OK' AS Resultado, IF(NotaDeCredito > 0, NotaDeCredito, CAST(LAST_INSERT_ID() AS SIGNED)) AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
