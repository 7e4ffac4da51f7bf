-- Sub-customers (subclientes): the branches or departments a sale can be billed to besides its customer; clsVentas
-- fills its sub-customer combo from them (evdeRia.clsConsSubClientes, sp_SubClientesPorNombre).
CREATE TABLE AVI023SUB (
    `Sub cliente`  INT           NOT NULL,
    Descripcion    VARCHAR(100)  NOT NULL DEFAULT '',
    PRIMARY KEY (`Sub cliente`)
);
