-- Customers (clientes): brireBex keeps them; garneLix's statement and sale (sp_DatosVenta) read their name, company and price list.
CREATE TABLE AVI023CLI (
    Cliente                      INT           NOT NULL,
    Nombre                       VARCHAR(100)  NOT NULL DEFAULT '',
    Empresa                      VARCHAR(100)  NULL,
    `Lista de precios asignada`  INT           NULL,
    -- What brireBex.ucClientes keeps (sp_GrabarCliente, sp_RegrabarCliente, sp_DatosCliente) and clsBuscar's finder
    -- searches (by Nombre, or Telefono, showing Fotografia). Empresa then holds the company number (AVI023EMP).
    RFC                          VARCHAR(15)   NULL,
    RegimenDeCapital             VARCHAR(30)   NULL,
    Calle                        VARCHAR(254)  NULL,
    NoExterior                   VARCHAR(10)   NULL,
    NoInterior                   VARCHAR(10)   NULL,
    Colonia                      VARCHAR(254)  NULL,
    Localidad                    VARCHAR(254)  NULL,
    Referencia                   VARCHAR(254)  NULL,
    Municipio                    VARCHAR(60)   NULL,
    Estado                       VARCHAR(40)   NULL,
    Pais                         VARCHAR(60)   NULL,
    CodigoPostal                 VARCHAR(5)    NULL,
    Telefono                     VARCHAR(15)   NULL,
    Movil                        VARCHAR(15)   NULL,
    `e-mail1`                    VARCHAR(150)  NULL,
    `e-mail2`                    VARCHAR(150)  NULL,
    `Limite de credito`          DECIMAL(18,2) NOT NULL DEFAULT 0,
    Activo                       BOOLEAN       NOT NULL DEFAULT 1,
    `Puntos acumulados`          DECIMAL(18,4) NOT NULL DEFAULT 0,
    Host                         BOOLEAN       NOT NULL DEFAULT 0,
    `Cliente invitado`           BOOLEAN       NOT NULL DEFAULT 0,
    `Cliente host`               INT           NULL,
    `Enviar factura por correo`  BOOLEAN       NOT NULL DEFAULT 1,
    `Enviar XML por correo`      BOOLEAN       NOT NULL DEFAULT 1,
    `Facturar en modo prueba`    INT           NOT NULL DEFAULT 0,
    NumRegIdTrib                 VARCHAR(40)   NULL,
    RfcEmisorCtaOrd              VARCHAR(13)   NULL,
    NomBancoOrdExt               VARCHAR(300)  NULL,
    ClaveRegimenFiscal           INT           NULL,
    RegimenFiscal                VARCHAR(1000) NULL,
    Fotografia                   LONGBLOB      NULL,
    ExtensionDeLaFoto            VARCHAR(4)    NULL,
    Usuario                      VARCHAR(15)   NULL,
    `Fecha de actualizacion`     DATE          NULL,
    -- clsFactura: the customer's SAT c_UsoCFDI, written as Receptor UsoCFDI of its invoices.
    UsoCFDI                      VARCHAR(4)    NULL,
    -- brariLia (sp_DatosCliente): 'M' for a company's 12-character RFC, 'F' for a person's 13, else ''; counted
    -- without the hyphens that brireBex's Clientes keeps in it (XXXX-999999-XXX), as its VerificaTipoDePersonaSAT counts.
    PersonaFisicaOMoral          VARCHAR(1)    AS (CASE CHAR_LENGTH(REPLACE(TRIM(COALESCE(RFC, '')), '-', '')) WHEN 12 THEN 'M' WHEN 13 THEN 'F' ELSE '' END) VIRTUAL,
    -- clsVentas: the debt at which the register warns of it (yellow alarm) or denies credit (red), 0 for none
    -- (sp_SaldoEnCreditoPorCliente).
    `Limite para notificacion de adeudo`  DECIMAL(18,2) NOT NULL DEFAULT 0,
    `Limite para negacion de credito`     DECIMAL(18,2) NOT NULL DEFAULT 0,
    PRIMARY KEY (Cliente)
);
