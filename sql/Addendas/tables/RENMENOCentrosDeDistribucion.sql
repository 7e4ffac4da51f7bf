-- Distribution centres of the RENMENO addenda; ID goes to the addenda as the delivery plant, "Sociedad SAP" picks the localities (database Addendas; AddaRenmeno).
CREATE TABLE RENMENOCentrosDeDistribucion (
    ID                    VARCHAR(50)   NOT NULL,
    CentroDeDistribucion  VARCHAR(100)  NOT NULL,
    `Sociedad SAP`        VARCHAR(4)    NOT NULL,
    PRIMARY KEY (ID)
);
