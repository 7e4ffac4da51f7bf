-- Marks an instalment of a credit as collected on a date and hour, by a user (evdeRia.clsMantPagos.RegrabarCobroPorAbonoAlCredito;
-- syroLia.ucCXCDiaria, first step of a payment). Status row: Resultado 'OK', or 'NOK' (no such instalment, or an error in
-- "Codigo de error"); Llave is the instalment number.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarCobroPorAbonoAlCredito(IN Credito INT, IN NumeroDeAbono INT, IN FechaDeAbono VARCHAR(10),
    IN HoraDeAbono VARCHAR(8), IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI044COB b WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono) THEN
        SELECT 'NOK' AS Resultado, NumeroDeAbono AS Llave, 'No existe el abono del credito' AS `Codigo de error`;
    ELSE
        UPDATE AVI044COB b
        SET b.`Fecha de abono` = FechaDeAbono, b.`Hora de abono` = HoraDeAbono, b.Usuario = Usuario,
            b.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE b.Credito = Credito AND b.NumeroDeAbono = NumeroDeAbono;
        SELECT 'OK' AS Resultado, NumeroDeAbono AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
