-- All document types by name (evdeRia.clsConsTpoDeDocto.ConsultaDocumentosPorNombre, norraNix.ucAlmacen's document combos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_TipoDeDocumentoPorNombre()
BEGIN
    SELECT d.*
    FROM AVI006TDD d
    ORDER BY d.Descripcion;
END //
DELIMITER ;
