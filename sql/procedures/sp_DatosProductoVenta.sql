-- One product for a sale, by its code or, with PorCodigoDeBarras, by its bar code: the product with the flags of its
-- presentation (fractions, changing quantity, amount or description) and the presentation as its unit (tables Producto
-- and ProductoXCDB of the AVI5m service's DSDatosProductoVenta, read by clsVentas.ucCaja / ucCotizador). No row when
-- it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosProductoVenta(IN Producto VARCHAR(50), IN PorCodigoDeBarras BOOLEAN)
BEGIN
    SELECT p.Producto, p.Descripcion, p.`Codigo de barras`, p.ClaveProdServ, p.ClaveUnidad, p.Moneda, p.`Producto cancelado`,
           p.`Maneja numeros de serie`, COALESCE(pre.Descripcion, '') AS UnidadDeMedidaDescripcion,
           COALESCE(pre.`Permite fracciones`, 0) AS `Permite fracciones`,
           COALESCE(pre.`Permitir cambiar cantidad de producto`, 0) AS `Permitir cambiar cantidad de producto`,
           COALESCE(pre.`Permitir cambiar importe del producto`, 0) AS `Permitir cambiar importe del producto`,
           COALESCE(pre.`Permitir cambiar descripcion del producto`, 0) AS `Permitir cambiar descripcion del producto`
    FROM AVI010PRO p
    LEFT JOIN AVI009PRE pre ON pre.Presentacion = p.Presentacion
    WHERE (COALESCE(PorCodigoDeBarras, 0) = 0 AND p.Producto = TRIM(Producto))
       OR (COALESCE(PorCodigoDeBarras, 0) <> 0 AND p.`Codigo de barras` = TRIM(Producto) AND p.Producto <> TRIM(Producto));
END //
DELIMITER ;
