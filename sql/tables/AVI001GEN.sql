-- General settings (generales): one row, kept by AviParametrosGenerales through evdeRia.clsMantGenerales
-- (sp_ConsultaDatosGenerales, sp_RegrabarGenerales); other parts read "Permitir seleccionar almacen" from it.
CREATE TABLE AVI001GEN (
    Llave                           INT           NOT NULL AUTO_INCREMENT,
    `Permitir seleccionar almacen`  BOOLEAN       NOT NULL DEFAULT FALSE,
    `Utilizar margen de utilidad`   BOOLEAN       NOT NULL DEFAULT FALSE,
    `Servidor de correo SMTP`       VARCHAR(255)  NULL,
    `Usuario de correo SMTP`        VARCHAR(255)  NULL,
    `Password de correo SMTP`       VARCHAR(255)  NULL,
    `Puerto de correo SMTP`         VARCHAR(255)  NULL,
    PRIMARY KEY (Llave)
);
