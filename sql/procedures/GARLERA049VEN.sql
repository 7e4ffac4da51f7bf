-- A VIEW, not a procedure (kept here because create.sh loads procedures/ after tables/): the sellers as clsBuscar's finder
-- (frmBuscar) lists them for clsVentas' seller search, by Nombre (sellers have no photograph).
CREATE OR REPLACE VIEW GARLERA049VEN AS
SELECT v.Vendedor, v.Nombre, v.`Porcentaje de comision`, CAST(NULL AS BINARY) AS Fotografia
FROM AVI049VEN v;
