-- Plants of the RENMENO customer by Sociedad SAP and locality, with address and accounts-payable contacts (database Addendas; AddaRenmeno).
CREATE TABLE RENMENOPlantas (
    Secuencia        INT           NOT NULL AUTO_INCREMENT,
    `Sociedad SAP`   VARCHAR(4)    NOT NULL,
    Localidad        VARCHAR(50)   NOT NULL,
    `Nombre planta`  VARCHAR(100)  NOT NULL,
    Direccion        VARCHAR(254)  NULL,
    EnlaceCXP        VARCHAR(100)  NULL,
    Correo           VARCHAR(100)  NULL,
    EnlaceCXP2       VARCHAR(100)  NULL,
    Correo2          VARCHAR(100)  NULL,
    PRIMARY KEY (Secuencia)
);
