-- Delivery address of a sale (domicilio de entrega), at most one per sale: kept by clsImprimirNota's frmDomicilioDeEntrega
-- through evdeRia.clsMantOpCaja (spRegrabarDomicilioDeEntrega, spBorrarDomicilioDeEntrega) and printed on the sales note.
CREATE TABLE AVI028DDE (
    Almacen        INT           NOT NULL,
    Caja           INT           NOT NULL,
    Operacion      BIGINT        NOT NULL,
    Domicilio      VARCHAR(254)  NULL,
    `Entre calles` VARCHAR(254)  NULL,
    Colonia        VARCHAR(254)  NULL,
    Municipio      VARCHAR(100)  NULL,
    Estado         VARCHAR(60)   NULL,
    Referencia     VARCHAR(254)  NULL,
    Recibe         VARCHAR(254)  NULL,
    Observaciones  VARCHAR(254)  NULL,
    PRIMARY KEY (Almacen, Caja, Operacion)
);
