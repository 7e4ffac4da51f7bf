-- Supplier types for the RENMENO addenda (evdeRia.clsConsAddendaRenmeno.DSInformacionAddendaRenmeno, table "TDP").
DELIMITER //
CREATE OR REPLACE PROCEDURE spRENMENOObtenerTiposDeProveedor()
BEGIN
    SELECT p.TipoDeProveedor, p.Descripcion, p.AccionOrdenDeCompra, p.TextoOrdenDeCompra, p.AccionReferencia1, p.TextoReferencia1
    FROM RENMENOTiposDeProveedor p
    ORDER BY p.Descripcion;
END //
DELIMITER ;
