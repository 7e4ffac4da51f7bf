-- Brands (marcas) of the products; quabeLio's product screen offers them (sp_MarcasPorNombre). No part of the tree keeps
-- them yet (aviMarcas has lost its screen), so rows are added directly.
CREATE TABLE AVI013MAR (
    Marca                    INT          NOT NULL AUTO_INCREMENT,
    Descripcion              VARCHAR(60)  NOT NULL,
    Usuario                  VARCHAR(15)  NULL,
    `Fecha de actualizacion` DATE         NULL,
    PRIMARY KEY (Marca)
);
