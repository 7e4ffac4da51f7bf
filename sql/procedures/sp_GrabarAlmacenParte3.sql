-- Rewrites a store's report folders, invoice forms, user groups, points, price-change authorisation and quotation format (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte3, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte3(IN Almacen INT, IN RutaDeReportes VARCHAR(100),
    IN RutaDeReportesAlterna VARCHAR(100), IN FacturasEnFormaContinua BOOLEAN, IN FacturasDigitales BOOLEAN,
    IN GrupoDeUsuariosDeAdministracion INT, IN GrupoDeUsuariosDeCajas INT, IN ManejarSistemaDePuntos BOOLEAN,
    IN UnidadDeSistemaDePuntos DOUBLE, IN EquivalenciaDeSistemaDePuntos DOUBLE, IN UnidadDeSistemaDePuntos1 DOUBLE,
    IN EquivalenciaDeSistemaDePuntos1 DOUBLE, IN RequiereAutorizacionParaModificacionDePrecio BOOLEAN,
    IN GrupoQueAutorizaModificacionDePrecio INT, IN CotizacionEnHojaOTicket CHAR(1), IN Ticket5880 BOOLEAN)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Ruta de reportes` = RutaDeReportes, a.`Ruta de reportes alterna` = RutaDeReportesAlterna,
            a.`Facturas en forma continua` = FacturasEnFormaContinua, a.`Facturas digitales` = FacturasDigitales,
            a.`Grupo de usuarios de administracion` = GrupoDeUsuariosDeAdministracion,
            a.`Grupo de usuarios de cajas` = GrupoDeUsuariosDeCajas,
            a.`Manejar sistema de puntos` = ManejarSistemaDePuntos,
            a.`Unidad de sistema de puntos` = UnidadDeSistemaDePuntos,
            a.`Equivalencia de sistema de puntos` = EquivalenciaDeSistemaDePuntos,
            a.`Unidad de sistema de puntos 1` = UnidadDeSistemaDePuntos1,
            a.`Equivalencia de sistema de puntos 1` = EquivalenciaDeSistemaDePuntos1,
            a.`Requiere autorizacion para modificacion de precio` = RequiereAutorizacionParaModificacionDePrecio,
            a.`Grupo que autoriza modificacion de precio` = GrupoQueAutorizaModificacionDePrecio,
            a.`Cotizacion en hoja o ticket` = CotizacionEnHojaOTicket, a.`Ticket 58 80` = Ticket5880
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
