-- Addenda (from the Addendas database's catalogue) that a customer's invoices carry; kept by brireBex.ucClientes
-- through evdeRia.clsMantPEMCL (sp_AgregarAddendaPorCliente, sp_EliminarAddendasPorCliente) and read by sp_AddendasCliente.
CREATE TABLE AVI023ADD (
    Cliente  INT  NOT NULL,
    Addenda  INT  NOT NULL,
    PRIMARY KEY (Cliente, Addenda)
);
