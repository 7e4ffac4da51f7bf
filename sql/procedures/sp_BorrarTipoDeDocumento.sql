-- Deletes a document type (evdeRia.clsMantTiposDeDocumento.BorrarDocumento). Status row: Resultado 'OK', or 'ERROR'
-- with the reason in "Codigo de error" (no such type, or rows of other tables still use it); Llave is the type.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_BorrarTipoDeDocumento(IN Documento INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Documento AS Llave, Mensaje AS `Codigo de error`;
    END;
    DELETE d FROM AVI006TDD d WHERE d.Documento = Documento;
    IF ROW_COUNT() = 0 THEN
        SELECT 'ERROR' AS Resultado, Documento AS Llave, 'El tipo de documento no existe' AS `Codigo de error`;
    ELSE
        SELECT 'OK' AS Resultado, Documento AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
