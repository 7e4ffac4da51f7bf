-- Adds a register to a store; the database gives the next number of that store (evdeRia.clsMantCajas.GrabarDatosCaja,
-- aviCajas.ucCajas). Status row: Resultado 'OK' and the new register in Llave, or 'ERROR' with the message in "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCaja(IN Almacen INT, IN ImprimirTicket INT, IN Membrete INT, IN Leyenda INT, IN MembreteDeNotaDeCredito INT,
    IN LeyendaDeNotaDeCredito INT, IN MembreteDeValeDeCaja INT, IN LeyendaDeValeDeCaja INT, IN MembreteDeCotizacion INT,
    IN LeyendaDeCotizacion INT, IN SeleccionarImpresoraDeTickets BOOLEAN, IN NombreImpresoraDeTickets VARCHAR(100),
    IN RutaImpresoraDeTickets VARCHAR(256), IN SeleccionarImpresoraDeNotas BOOLEAN, IN NombreImpresoraDeNotas VARCHAR(100),
    IN RutaImpresoraDeNotas VARCHAR(256), IN SeleccionarImpresoraDeFacturas BOOLEAN, IN NombreImpresoraDeFacturas VARCHAR(100),
    IN RutaImpresoraDeFacturas VARCHAR(256), IN MostrarCodigoDeProducto BOOLEAN, IN ImpresionPPLB BOOLEAN, IN Usuario VARCHAR(15),
    IN FechaDeActualizacion VARCHAR(10), IN LetraDeFacturas VARCHAR(10), IN ConsecutivoDeFacturas INT, IN UsarConsecutivoGeneral BOOLEAN)
BEGIN
    DECLARE Nueva INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        ROLLBACK;
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, 0 AS Llave, Mensaje AS `Codigo de error`;
    END;
    START TRANSACTION;
    SELECT COALESCE(MAX(c.Caja), 0) + 1 INTO Nueva FROM AVI003CAJ c WHERE c.Almacen = Almacen FOR UPDATE;
    INSERT INTO AVI003CAJ (Almacen, Caja, `Imprimir ticket`, Membrete, Leyenda, `Membrete de nota de credito`,
        `Leyenda de nota de credito`, `Membrete de vale de caja`, `Leyenda de vale de caja`, `Membrete de cotizacion`,
        `Leyenda de cotizacion`, `Seleccionar impresora de tickets`, `Nombre impresora de tickets`, `Ruta impresora de tickets`,
        `Seleccionar impresora de notas`, `Nombre impresora de notas`, `Ruta impresora de notas`,
        `Seleccionar impresora de facturas`, `Nombre impresora de facturas`, `Ruta impresora de facturas`,
        `Mostrar codigo de producto`, `Impresion PPLB`, Usuario, `Fecha de actualizacion`, `Letra de facturas`,
        `Consecutivo de facturas`, `Usar consecutivo general`)
    VALUES (Almacen, Nueva, ImprimirTicket, Membrete, Leyenda, MembreteDeNotaDeCredito, LeyendaDeNotaDeCredito, MembreteDeValeDeCaja,
        LeyendaDeValeDeCaja, MembreteDeCotizacion, LeyendaDeCotizacion, SeleccionarImpresoraDeTickets, NombreImpresoraDeTickets,
        RutaImpresoraDeTickets, SeleccionarImpresoraDeNotas, NombreImpresoraDeNotas, RutaImpresoraDeNotas,
        SeleccionarImpresoraDeFacturas, NombreImpresoraDeFacturas, RutaImpresoraDeFacturas, MostrarCodigoDeProducto, ImpresionPPLB,
        Usuario, FechaDeActualizacion, LetraDeFacturas, ConsecutivoDeFacturas, UsarConsecutivoGeneral);
    COMMIT;
    SELECT 'OK' AS Resultado, Nueva AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
