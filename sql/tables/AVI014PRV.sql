-- Suppliers (proveedores); quabeLio's product screen offers them (sp_ProveedoresPorNombre). No screen of the tree keeps
-- them yet: sp_GrabarProveedor adds one (README).
CREATE TABLE AVI014PRV (
    Proveedor                INT           NOT NULL AUTO_INCREMENT,
    Nombre                   VARCHAR(100)  NOT NULL,
    Usuario                  VARCHAR(15)   NULL,
    `Fecha de actualizacion` DATE          NULL,
    PRIMARY KEY (Proveedor)
);
-- fendaRex's payment matrix reads the supplier's kind of person (sp_DatosProveedor), told by the length of the RFC.
ALTER TABLE AVI014PRV ADD COLUMN IF NOT EXISTS RFC VARCHAR(15) NULL;
