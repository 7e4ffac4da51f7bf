-- Registers (cajas) of each store: read by evdeRia.clsMantCajas.ConsultaDatosCaja (sp_DatosDeLaCaja).
CREATE TABLE AVI003CAJ (
    Almacen                  INT          NOT NULL,
    Caja                     INT          NOT NULL,
    -- Kept by aviCajas (ucCajas) through evdeRia.clsMantCajas (sp_GrabarCaja, sp_RegrabarCaja); clsVentas and brariLia read
    -- "Imprimir ticket" (1 ticket, 0 note), "Impresion PPLB" and "Mostrar codigo de producto". Membretes are of
    -- AVI020MEM, leyendas of AVI021LEY; the three printers are listed by sp_ImpresorasAsignadasPorAlmacenYCaja.
    `Imprimir ticket`                   INT          NOT NULL DEFAULT 1,
    Membrete                            INT          NULL,
    Leyenda                             INT          NULL,
    `Membrete de nota de credito`       INT          NULL,
    `Leyenda de nota de credito`        INT          NULL,
    `Membrete de vale de caja`          INT          NULL,
    `Leyenda de vale de caja`           INT          NULL,
    `Membrete de cotizacion`            INT          NULL,
    `Leyenda de cotizacion`             INT          NULL,
    `Seleccionar impresora de tickets`  BOOLEAN      NOT NULL DEFAULT 0,
    `Nombre impresora de tickets`       VARCHAR(100) NULL,
    `Ruta impresora de tickets`         VARCHAR(256) NULL,
    `Seleccionar impresora de notas`    BOOLEAN      NOT NULL DEFAULT 0,
    `Nombre impresora de notas`         VARCHAR(100) NULL,
    `Ruta impresora de notas`           VARCHAR(256) NULL,
    `Seleccionar impresora de facturas` BOOLEAN      NOT NULL DEFAULT 0,
    `Nombre impresora de facturas`      VARCHAR(100) NULL,
    `Ruta impresora de facturas`        VARCHAR(256) NULL,
    `Mostrar codigo de producto`        BOOLEAN      NOT NULL DEFAULT 0,
    `Impresion PPLB`                    BOOLEAN      NOT NULL DEFAULT 0,
    Usuario                             VARCHAR(15)  NULL,
    `Fecha de actualizacion`            DATE         NULL,
    `Letra de facturas`                 VARCHAR(10)  NULL,
    `Consecutivo de facturas`           INT          NOT NULL DEFAULT 0,
    `Usar consecutivo general`          BOOLEAN      NOT NULL DEFAULT 1,
    -- What clsBuscar's finder lists for a register (ucCajas searches the registers of one store by it).
    Descripcion                         VARCHAR(20)  AS (CONCAT('Caja numero: ', LPAD(Caja, 3, '0'))) VIRTUAL,
    PRIMARY KEY (Almacen, Caja)
);
