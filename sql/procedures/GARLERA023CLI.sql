-- A VIEW, not a procedure (kept here because create.sh loads procedures/ after tables/): the customers as clsBuscar's finder
-- (frmBuscar) lists them for clsVentas' customer search, by Nombre, with their Telefono and Fotografia.
CREATE OR REPLACE VIEW GARLERA023CLI AS
SELECT c.Cliente, c.Nombre, c.RFC, c.Telefono, c.Movil, c.Fotografia
FROM AVI023CLI c
WHERE c.Activo = 1;
