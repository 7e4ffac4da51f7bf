-- Changes a document type's description, user and date (evdeRia.clsMantTiposDeDocumento.RegrabarDatosDocumento).
-- Status row: Resultado 'OK', or 'ERROR' with the reason in "Codigo de error"; Llave is the document type.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarTipoDeDocumento(IN Documento INT, IN Descripcion CHAR(60), IN FechaDeActualizacion CHAR(10), IN Usuario CHAR(15))
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Documento AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI006TDD d WHERE d.Documento = Documento) THEN
        SELECT 'ERROR' AS Resultado, Documento AS Llave, 'El tipo de documento no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI006TDD d
        SET d.Descripcion = Descripcion, d.Usuario = Usuario, d.`Fecha de actualizacion` = FechaDeActualizacion
        WHERE d.Documento = Documento;
        SELECT 'OK' AS Resultado, Documento AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
