-- Banks (instituciones financieras), kept by AviBancos.ucBancos through evdeRia.clsMantBancos; clsBuscar's finder lists it by Descripcion.
CREATE TABLE AVI012BAN (
    Banco                       INT          NOT NULL AUTO_INCREMENT,
    Descripcion                 VARCHAR(40)  NOT NULL,
    `Requiere validacion local` BOOLEAN      NOT NULL DEFAULT 0,
    Direccion                   VARCHAR(60)  NULL,
    `Telefono 1`                VARCHAR(15)  NULL,
    `Extension telefono 1`      INT          NULL,
    `Telefono 2`                VARCHAR(15)  NULL,
    `Extension telefono 2`      INT          NULL,
    `Telefono 3`                VARCHAR(15)  NULL,
    `Extension telefono 3`      INT          NULL,
    Fax                         VARCHAR(15)  NULL,
    `Contacto 1`                VARCHAR(60)  NULL,
    `Contacto 2`                VARCHAR(60)  NULL,
    `Contacto 3`                VARCHAR(60)  NULL,
    `Contacto 4`                VARCHAR(60)  NULL,
    `Correo electronico`        VARCHAR(60)  NULL,
    `Pagina web`                VARCHAR(60)  NULL,
    Usuario                     VARCHAR(15)  NULL,
    `Fecha de actualizacion`    DATE         NULL,
    PRIMARY KEY (Banco)
);
