-- Movement concepts (conceptos de movimiento) of each movement type, 1 entrada and 2 salida (evdeRia.clsConsConcDeMovto);
-- norraNix.ucAlmacen picks a store's entry and exit concepts from it (sp_ConceptosDeMovimientoPorTDM).
CREATE TABLE AVI005CDM (
    `Tipo de movimiento`      INT          NOT NULL,
    `Concepto de movimiento`  INT          NOT NULL,
    Descripcion               VARCHAR(60)  NOT NULL,
    PRIMARY KEY (`Tipo de movimiento`, `Concepto de movimiento`)
);
