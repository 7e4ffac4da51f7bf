-- The movement concepts of one movement type by name (evdeRia.clsConsConcDeMovto.ConsultaConceptosPorTipoDeMovimiento,
-- norraNix.ucAlmacen's concept combos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConceptosDeMovimientoPorTDM(IN TipoDeMovimiento INT)
BEGIN
    SELECT c.*
    FROM AVI005CDM c
    WHERE c.`Tipo de movimiento` = TipoDeMovimiento
    ORDER BY c.Descripcion;
END //
DELIMITER ;
