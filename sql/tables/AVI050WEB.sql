-- The web site's general content (datos generales de la página web), one row with Id 1: its four special products,
-- the "quiénes somos y oportunidades", privacy notice (aviso de privacidad, datos personales recabados, derechos ARCO)
-- and contact-and-footer texts. Written by aviPaginaWeb.ucPaginaWeb through evdeRia.clsMantProductos
-- (spRegistrarProductosEspecialesWeb, spRegistrarQuienesSomosYOportunidadesWeb, spRegistrarAvisoDePrivacidadWeb,
-- spRegistrarContactoYPieDePaginaWeb).
CREATE TABLE AVI050WEB (
    Id                       INT           NOT NULL,
    Producto1                VARCHAR(50)   NULL,
    Producto2                VARCHAR(50)   NULL,
    Producto3                VARCHAR(50)   NULL,
    Producto4                VARCHAR(50)   NULL,
    QS1 TEXT NULL, QS2 TEXT NULL, QS3 TEXT NULL, QS4 TEXT NULL, QS5 TEXT NULL, QS6 TEXT NULL, QS7 TEXT NULL,
    Opo1 TEXT NULL, Opo2 TEXT NULL, Opo3 TEXT NULL, Opo4 TEXT NULL, Opo5 TEXT NULL, Opo6 TEXT NULL, Opo7 TEXT NULL,
    ADP1 TEXT NULL, ADP2 TEXT NULL, ADP3 TEXT NULL, ADP4 TEXT NULL, ADP5 TEXT NULL, ADP6 TEXT NULL, ADP7 TEXT NULL,
    DPR1 TEXT NULL, DPR2 TEXT NULL, DPR3 TEXT NULL, DPR4 TEXT NULL, DPR5 TEXT NULL, DPR6 TEXT NULL, DPR7 TEXT NULL,
    ARCO1 TEXT NULL, ARCO2 TEXT NULL, ARCO3 TEXT NULL, ARCO4 TEXT NULL, ARCO5 TEXT NULL, ARCO6 TEXT NULL, ARCO7 TEXT NULL,
    Domicilio                VARCHAR(256)  NULL,
    Colonia                  VARCHAR(256)  NULL,
    Municipio                VARCHAR(60)   NULL,
    Estado                   VARCHAR(50)   NULL,
    Pais                     VARCHAR(100)  NULL,
    CodigoDePaisWA           VARCHAR(5)    NULL,
    WhatsApp                 VARCHAR(15)   NULL,
    Telefono1                VARCHAR(15)   NULL,
    Telefono2                VARCHAR(15)   NULL,
    Facebook                 VARCHAR(256)  NULL,
    Twitter                  VARCHAR(256)  NULL,
    GooglePlus               VARCHAR(256)  NULL,
    mailto                   VARCHAR(256)  NULL,
    UbicacionGoogleMaps      TEXT          NULL,
    Usuario                  VARCHAR(15)   NULL,
    `Fecha de actualizacion` DATE          NULL,
    PRIMARY KEY (Id)
);
