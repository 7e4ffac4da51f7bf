-- Rewrites the settings of one register (evdeRia.clsMantCajas.RegrabarDatosCaja, aviCajas.ucCajas). Status row: Resultado 'OK',
-- or 'NOK' with the reason in "Codigo de error" (no such register); Llave is the register.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarCaja(IN Almacen INT, IN Caja INT, IN ImprimirTicket INT, IN Membrete INT, IN Leyenda INT, IN MembreteDeNotaDeCredito INT,
    IN LeyendaDeNotaDeCredito INT, IN MembreteDeValeDeCaja INT, IN LeyendaDeValeDeCaja INT, IN MembreteDeCotizacion INT,
    IN LeyendaDeCotizacion INT, IN SeleccionarImpresoraDeTickets BOOLEAN, IN NombreImpresoraDeTickets VARCHAR(100),
    IN RutaImpresoraDeTickets VARCHAR(256), IN SeleccionarImpresoraDeNotas BOOLEAN, IN NombreImpresoraDeNotas VARCHAR(100),
    IN RutaImpresoraDeNotas VARCHAR(256), IN SeleccionarImpresoraDeFacturas BOOLEAN, IN NombreImpresoraDeFacturas VARCHAR(100),
    IN RutaImpresoraDeFacturas VARCHAR(256), IN MostrarCodigoDeProducto BOOLEAN, IN ImpresionPPLB BOOLEAN, IN Usuario VARCHAR(15),
    IN FechaDeActualizacion VARCHAR(10), IN LetraDeFacturas VARCHAR(10), IN ConsecutivoDeFacturas INT, IN UsarConsecutivoGeneral BOOLEAN)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Caja AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI003CAJ c WHERE c.Almacen = Almacen AND c.Caja = Caja) THEN
        SELECT 'NOK' AS Resultado, Caja AS Llave, 'La caja no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI003CAJ c SET c.`Imprimir ticket` = ImprimirTicket, c.Membrete = Membrete, c.Leyenda = Leyenda,
            c.`Membrete de nota de credito` = MembreteDeNotaDeCredito, c.`Leyenda de nota de credito` = LeyendaDeNotaDeCredito,
            c.`Membrete de vale de caja` = MembreteDeValeDeCaja, c.`Leyenda de vale de caja` = LeyendaDeValeDeCaja,
            c.`Membrete de cotizacion` = MembreteDeCotizacion, c.`Leyenda de cotizacion` = LeyendaDeCotizacion,
            c.`Seleccionar impresora de tickets` = SeleccionarImpresoraDeTickets, c.`Nombre impresora de tickets` = NombreImpresoraDeTickets,
            c.`Ruta impresora de tickets` = RutaImpresoraDeTickets, c.`Seleccionar impresora de notas` = SeleccionarImpresoraDeNotas,
            c.`Nombre impresora de notas` = NombreImpresoraDeNotas, c.`Ruta impresora de notas` = RutaImpresoraDeNotas,
            c.`Seleccionar impresora de facturas` = SeleccionarImpresoraDeFacturas,
            c.`Nombre impresora de facturas` = NombreImpresoraDeFacturas, c.`Ruta impresora de facturas` = RutaImpresoraDeFacturas,
            c.`Mostrar codigo de producto` = MostrarCodigoDeProducto, c.`Impresion PPLB` = ImpresionPPLB, c.Usuario = Usuario,
            c.`Fecha de actualizacion` = FechaDeActualizacion, c.`Letra de facturas` = LetraDeFacturas,
            c.`Consecutivo de facturas` = ConsecutivoDeFacturas, c.`Usar consecutivo general` = UsarConsecutivoGeneral
        WHERE c.Almacen = Almacen AND c.Caja = Caja;
        SELECT 'OK' AS Resultado, Caja AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
