-- Registers (cajas) of each store: read by evdeRia.clsMantCajas.ConsultaDatosCaja (sp_DatosDeLaCaja).
CREATE TABLE AVI003CAJ (
    Almacen                  INT          NOT NULL,
    Caja                     INT          NOT NULL,
    PRIMARY KEY (Almacen, Caja)
);
