-- Rewrites a store's transfer movements (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte7, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte7(IN Almacen INT, IN TipoDeMovimientoParaSalidaPorTraspaso INT,
    IN ConceptoDeMovimientoParaSalidaPorTraspaso INT, IN TipoDeDocumentoParaSalidaPorTraspaso INT,
    IN TipoDeMovimientoParaEntradaPorTraspaso INT, IN ConceptoDeMovimientoParaEntradaPorTraspaso INT,
    IN TipoDeDocumentoParaEntradaPorTraspaso INT, IN PermitirActualizarCatalogosPorTraspaso BOOLEAN)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Tipo de movimiento para salida por traspaso` = TipoDeMovimientoParaSalidaPorTraspaso,
            a.`Concepto de movimiento para salida por traspaso` = ConceptoDeMovimientoParaSalidaPorTraspaso,
            a.`Tipo de documento para salida por traspaso` = TipoDeDocumentoParaSalidaPorTraspaso,
            a.`Tipo de movimiento para entrada por traspaso` = TipoDeMovimientoParaEntradaPorTraspaso,
            a.`Concepto de movimiento para entrada por traspaso` = ConceptoDeMovimientoParaEntradaPorTraspaso,
            a.`Tipo de documento para entrada por traspaso` = TipoDeDocumentoParaEntradaPorTraspaso,
            a.`Permitir actualizar catalogos por traspaso` = PermitirActualizarCatalogosPorTraspaso
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
