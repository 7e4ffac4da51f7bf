-- Saves a product's general data: name, SAT key, bar code, kit flag, presentation and unit, brand, department and
-- family, model, colour, size, subproduct, list price, five discounts and unit cost (evdeRia.clsMantProductos.
-- RegrabarDatosProducto, through quabeLio's frmGrabaEnSP). Status row: Resultado 'OK', or 'ERROR' with the reason in
-- "Codigo de error"; Llave is the product.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RegrabarProducto(IN Producto VARCHAR(50), IN Descripcion VARCHAR(100), IN ClaveProdServ VARCHAR(8),
    IN DescClaveProdServ VARCHAR(1000), IN CodigoDeBarras VARCHAR(50), IN KitArmado BOOLEAN, IN Presentacion INT,
    IN ContenidoDeLaPresentacion DOUBLE, IN UnidadDeMedidaDePresentacion VARCHAR(5), IN Marca INT, IN Departamento INT,
    IN Familia INT, IN Modelo VARCHAR(20), IN Color INT, IN Talla INT, IN Subproducto VARCHAR(50), IN PrecioDeLista DOUBLE,
    IN Descuento1 DOUBLE, IN Descuento2 DOUBLE, IN Descuento3 DOUBLE, IN Descuento4 DOUBLE, IN Descuento5 DOUBLE,
    IN PrecioUnitario DOUBLE)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'ERROR' AS Resultado, Producto AS Llave, Mensaje AS `Codigo de error`;
    END;
    IF NOT EXISTS (SELECT 1 FROM AVI010PRO p WHERE p.Producto = TRIM(Producto)) THEN
        SELECT 'ERROR' AS Resultado, Producto AS Llave, 'El producto no existe' AS `Codigo de error`;
    ELSE
        UPDATE AVI010PRO p
        SET p.Descripcion = COALESCE(Descripcion, ''), p.ClaveProdServ = ClaveProdServ, p.DescClaveProdServ = DescClaveProdServ,
            p.`Codigo de barras` = CodigoDeBarras, p.`Kit armado` = KitArmado, p.Presentacion = Presentacion,
            p.`Contenido de la presentacion` = ContenidoDeLaPresentacion, p.ClaveUnidad = UnidadDeMedidaDePresentacion,
            p.Marca = Marca, p.Departamento = Departamento, p.Familia = Familia, p.Modelo = Modelo, p.Color = Color,
            p.Talla = Talla, p.SubProducto = Subproducto, p.`Precio de lista` = PrecioDeLista, p.Descuento1 = Descuento1,
            p.Descuento2 = Descuento2, p.Descuento3 = Descuento3, p.Descuento4 = Descuento4, p.Descuento5 = Descuento5,
            p.`Precio unitario` = PrecioUnitario
        WHERE p.Producto = TRIM(Producto);
        SELECT 'OK' AS Resultado, Producto AS Llave, '' AS `Codigo de error`;
    END IF;
END //
DELIMITER ;
