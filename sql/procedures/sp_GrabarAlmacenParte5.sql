-- Rewrites a store's sale and sale-cancellation movements and the password for deleting in the register (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte5, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte5(IN Almacen INT, IN TipoDeMovimientoParaSalidaPorVenta INT,
    IN ConceptoDeMovimientoParaSalidaPorVenta INT, IN TipoDeDocumentoParaSalidaPorVenta INT,
    IN TipoDeMovimientoParaCancelacionDeVenta INT, IN ConceptoDeMovimientoParaCancelacionDeventa INT,
    IN TipoDeDocumentoParaCancelacionDeVenta INT, IN ContraseñaParaBorradoEnCaja VARCHAR(10))
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Tipo de movimiento para salida por venta` = TipoDeMovimientoParaSalidaPorVenta,
            a.`Concepto de movimiento para salida por venta` = ConceptoDeMovimientoParaSalidaPorVenta,
            a.`Tipo de documento para salida por venta` = TipoDeDocumentoParaSalidaPorVenta,
            a.`Tipo de movimiento para cancelacion de venta` = TipoDeMovimientoParaCancelacionDeVenta,
            a.`Concepto de movimiento para cancelacion de venta` = ConceptoDeMovimientoParaCancelacionDeventa,
            a.`Tipo de documento para cancelacion de venta` = TipoDeDocumentoParaCancelacionDeVenta,
            a.`Contraseña para borrado en caja` = ContraseñaParaBorradoEnCaja
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
