-- Rewrites a store's physical-inventory movements (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte6, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte6(IN Almacen INT,
    IN TipoDeMovimientoParaEntradaPorInventarioFisico INT, IN ConceptoDeMovimientoParaEntradaPorInventarioFisico INT,
    IN TipoDeMovimientoParaSalidaPorInventarioFisico INT, IN ConceptoDeMovimientoParaSalidaPorInventarioFisico INT,
    IN TipoDeDocumentoParaInventarioFisico INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET
            a.`Tipo de movimiento para entrada por inventario fisico` = TipoDeMovimientoParaEntradaPorInventarioFisico,
            a.`Concepto de movimiento para entrada por inventario fisico` = ConceptoDeMovimientoParaEntradaPorInventarioFisico,
            a.`Tipo de movimiento para salida por inventario fisico` = TipoDeMovimientoParaSalidaPorInventarioFisico,
            a.`Concepto de movimiento para salida por inventario fisico` = ConceptoDeMovimientoParaSalidaPorInventarioFisico,
            a.`Tipo de documento para inventario fisico` = TipoDeDocumentoParaInventarioFisico
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
