-- Rewrites a store's document numbers and series (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte2, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte2(IN Almacen INT, IN ConsecutivoDeCotizaciones DOUBLE,
    IN ConsecutivoDeVentas DOUBLE, IN ConsecutivoDePedidos INT, IN ConsecutivoDeDevolucionesAProveedor INT,
    IN ConsecutivoDeTraspasos INT, IN ConsecutivoDeFacturas INT, IN LetraDeFacturas VARCHAR(10),
    IN ConsecutivoDeNDC INT, IN LetraDeNDC VARCHAR(10), IN ConsecutivoDeCDP INT, IN LetraDeCDP VARCHAR(10),
    IN ConsecutivoDeTraslados INT, IN LetraDeTraslados VARCHAR(10), IN ConsecutivoDeRetenciones INT,
    IN LetraDeRetenciones VARCHAR(10))
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Consecutivo de cotizaciones` = ConsecutivoDeCotizaciones,
            a.`Consecutivo de ventas` = ConsecutivoDeVentas, a.`Consecutivo de pedidos` = ConsecutivoDePedidos,
            a.`Consecutivo de devoluciones a proveedor` = ConsecutivoDeDevolucionesAProveedor,
            a.`Consecutivo de traspasos` = ConsecutivoDeTraspasos,
            a.`Consecutivo de facturas` = ConsecutivoDeFacturas, a.`Letra de facturas` = LetraDeFacturas,
            a.`Consecutivo de notas de credito` = ConsecutivoDeNDC, a.`Letra de notas de credito` = LetraDeNDC,
            a.`Consecutivo de complementos de pago` = ConsecutivoDeCDP,
            a.`Letra de complementos de pago` = LetraDeCDP, a.`Consecutivo de traslados` = ConsecutivoDeTraslados,
            a.`Letra de traslados` = LetraDeTraslados, a.`Consecutivo de retenciones` = ConsecutivoDeRetenciones,
            a.`Letra de retenciones` = LetraDeRetenciones
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
