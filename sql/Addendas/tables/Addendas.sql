-- The addenda the program can add to a customer's invoices (database Addendas); listed by spObtenerAddendas for brireBex.ucClientes.
CREATE TABLE Addendas (
    Addenda      INT           NOT NULL AUTO_INCREMENT,
    Descripcion  VARCHAR(100)  NOT NULL,
    PRIMARY KEY (Addenda)
);
