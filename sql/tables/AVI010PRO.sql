-- Products (productos), keyed by the product code; 054_clsBuscarP's ucBuscarP searches it by code, description
-- and bar code (sp_ProductosPorProdDescYCodBarSC). The code gives no table name; this one is the project's.
CREATE TABLE AVI010PRO (
    Producto           VARCHAR(20)   NOT NULL,
    Descripcion        VARCHAR(100)  NOT NULL DEFAULT '',
    `Codigo de barras` VARCHAR(30)   NULL,
    -- 020_clsFactura: SAT c_ClaveProdServ and c_ClaveUnidad of the product, and the SAT c_Moneda of its price (sp_DatosVentaDetalle).
    ClaveProdServ      VARCHAR(8)    NULL,
    ClaveUnidad        VARCHAR(3)    NULL,
    Moneda             CHAR(3)       NOT NULL DEFAULT 'MXN',
    PRIMARY KEY (Producto)
);
