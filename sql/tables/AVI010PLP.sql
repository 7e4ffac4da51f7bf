-- A product's price in each price list (producto en listas de precios), keyed by product and list: the difference
-- against the base list, the final price with taxes, discount and its validity, points and quantity range.
-- Written by clsCapturarPrecios (sp_RegrabarPrecioEnLDP) and read back per list and per product.
CREATE TABLE AVI010PLP (
    Producto                                    VARCHAR(50)    NOT NULL,
    Lista                                       INT            NOT NULL,
    `Diferencia en relacion a lista base`       DOUBLE         NOT NULL DEFAULT 0,
    `Precio de venta`                           DOUBLE         NOT NULL DEFAULT 0,
    Descuento                                   DOUBLE         NOT NULL DEFAULT 0,
    `Impuestos retenidos`                       DOUBLE         NOT NULL DEFAULT 0,
    `Impuestos trasladados`                     DOUBLE         NOT NULL DEFAULT 0,
    `Aportacion libre`                          DOUBLE         NOT NULL DEFAULT 0,
    `Hasta agotar existencias`                  BOOLEAN        NOT NULL DEFAULT 0,
    `Vigencia desde`                            DATE           NULL,
    `Vigencia hasta`                            DATE           NULL,
    `Valor en puntos`                           DOUBLE         NOT NULL DEFAULT 0,
    `Cantidad inicial de producto para precio`  DOUBLE         NOT NULL DEFAULT 0,
    `Cantidad final de producto para precio`    DOUBLE         NOT NULL DEFAULT 0,
    `Fecha de actualizacion`                    DATE           NULL,
    PRIMARY KEY (Producto, Lista)
);
