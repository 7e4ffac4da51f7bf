-- Rewrites a store's invoicing folders, CSD key, certificate and PFX, fiscal regime and generic customer (evdeRia.clsMantAlmacenes.RegrabarAlmacenParte9, norraNix.ucAlmacen).
-- Status row: Resultado 'OK', or 'NOK' when the store does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarAlmacenParte9(IN Almacen INT, IN RutaDeUtilerias VARCHAR(254),
    IN RutaDePDF VARCHAR(254), IN RutaDeXML VARCHAR(254), IN RutaDeLOGS VARCHAR(254), IN NombreKey VARCHAR(100),
    IN ArchivoKey LONGBLOB, IN NoCertificado VARCHAR(30), IN NombreCer VARCHAR(100), IN ArchivoCer LONGBLOB,
    IN NombrePFX VARCHAR(100), IN ArchivoPFX LONGBLOB, IN RegimenFiscal VARCHAR(1000), IN ClaveRegimenFiscal INT,
    IN ClienteGenerico INT)
BEGIN
    IF NOT EXISTS (SELECT 1 FROM AVI002ALM x WHERE x.Almacen = Almacen) THEN
        SELECT 'NOK' AS Resultado;
    ELSE
        UPDATE AVI002ALM a
        SET a.`Ruta de utilerias` = RutaDeUtilerias, a.`Ruta archivo de facturas PDF` = RutaDePDF,
            a.`Ruta archivo de facturas XML` = RutaDeXML, a.`Ruta archivos log` = RutaDeLOGS, a.NombreKey = NombreKey,
            a.ArchivoKey = ArchivoKey, a.NoCertificado = NoCertificado, a.NombreCer = NombreCer,
            a.ArchivoCer = ArchivoCer, a.NombrePFX = NombrePFX, a.ArchivoPFX = ArchivoPFX,
            a.RegimenFiscal = RegimenFiscal, a.ClaveRegimenFiscal = ClaveRegimenFiscal,
            a.ClienteGenerico = ClienteGenerico
        WHERE a.Almacen = Almacen;
        SELECT 'OK' AS Resultado;
    END IF;
END //
DELIMITER ;
