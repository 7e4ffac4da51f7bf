-- Rewrites a store's product entry and exit movements and the customer discount flags (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte4, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte4(IN Almacen INT, IN TipoDeMovimientoParaEntradaDeProductos INT,
    IN ConceptoDeMovimientoParaEntradaDeProductos INT, IN TipoDeMovimientoParaSalidaDeProductos INT,
    IN ConceptoDeMovimientoParaSalidaDeProductos INT, IN PermitirModificarExistenciasEnProductos BOOLEAN,
    IN VerDescuentosAlCapturarFacturas BOOLEAN, IN ManejarDescuentoPorCliente BOOLEAN,
    IN DescuentoAplicaSobreOtrasPromociones BOOLEAN, IN DescuentoAplicaTeniendoAdeudo BOOLEAN,
    IN DescuentoModificableEnLaVenta BOOLEAN)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Tipo de movimiento para entrada de productos` = TipoDeMovimientoParaEntradaDeProductos,
            a.`Concepto de movimiento para entrada de productos` = ConceptoDeMovimientoParaEntradaDeProductos,
            a.`Tipo de movimiento para salida de productos` = TipoDeMovimientoParaSalidaDeProductos,
            a.`Concepto de movimiento para salida de productos` = ConceptoDeMovimientoParaSalidaDeProductos,
            a.`Permitir modificar existencias en productos` = PermitirModificarExistenciasEnProductos,
            a.`Ver descuentos al capturar facturas` = VerDescuentosAlCapturarFacturas,
            a.`Manejar descuento por cliente` = ManejarDescuentoPorCliente,
            a.`Descuento aplica sobre otras promociones` = DescuentoAplicaSobreOtrasPromociones,
            a.`Descuento aplica teniendo adeudo` = DescuentoAplicaTeniendoAdeudo,
            a.`Descuento modificable en la venta` = DescuentoModificableEnLaVenta
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
