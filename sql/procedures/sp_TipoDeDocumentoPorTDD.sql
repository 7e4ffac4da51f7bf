-- One document type by its number (evdeRia.clsConsTpoDeDocto.ConsultaDocumentosPorTDD); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TipoDeDocumentoPorTDD(IN TipoDeDocumento INT)
BEGIN
    SELECT d.Documento, d.Descripcion, d.Usuario, d.`Fecha de actualizacion`
    FROM AVI006TDD d
    WHERE d.Documento = TipoDeDocumento;
END //
DELIMITER ;
