-- Rewrites a store's quotation and credit-note letterheads and legends, method of inventory, printers and decimals (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte8, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte8(IN Almacen INT, IN MembreteDeCotizaciones INT,
    IN LeyendaDeCotizaciones INT, IN VigenciaDeCotizacionesEnDias INT, IN MembreteDeNotaDeCredito INT,
    IN LeyendaDeNotaDeCredito INT, IN MetodoDeInventario INT, IN ImpresoraDeReportes VARCHAR(50),
    IN PuertoImpresoraDeReportes VARCHAR(50), IN ImpresoraDeTextoPlano VARCHAR(50),
    IN PuertoImpresoraDeTextoPlano VARCHAR(50), IN DecimalesEnPU INT, IN DecimalesEnCapturaDeFacturas INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Membrete de cotizaciones` = MembreteDeCotizaciones,
            a.`Leyenda de cotizaciones` = LeyendaDeCotizaciones,
            a.`Vigencia de cotizaciones en dias` = VigenciaDeCotizacionesEnDias,
            a.`Membrete de nota de credito` = MembreteDeNotaDeCredito,
            a.`Leyenda de nota de credito` = LeyendaDeNotaDeCredito, a.`Metodo de inventario` = MetodoDeInventario,
            a.`Impresora de reportes` = ImpresoraDeReportes,
            a.`Puerto impresora de reportes` = PuertoImpresoraDeReportes,
            a.`Impresora de texto plano` = ImpresoraDeTextoPlano,
            a.`Puerto impresora de texto plano` = PuertoImpresoraDeTextoPlano, a.`Decimales en PU` = DecimalesEnPU,
            a.`Decimales en captura de facturas` = DecimalesEnCapturaDeFacturas
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
