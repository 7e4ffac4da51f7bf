-- The taxes of a product in every list, blank places left out (table Impuestos of the AVI5m service's
-- DSDatosProductoVenta; clsVentas backs them out of the price of the same list).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaImpuestosPorProducto(IN Producto VARCHAR(50))
BEGIN
    SELECT i.Producto, i.Lista, i.Secuencia, i.`Tipo de impuesto`, i.ClaveImpuesto, i.Impuesto, i.Porcentaje, i.Tasa,
           i.`Impuesto calculado`, i.`Impuesto fijo`
    FROM AVI010PLI i
    WHERE i.Producto = TRIM(Producto) AND TRIM(i.ClaveImpuesto) <> ''
    ORDER BY i.Lista, i.`Tipo de impuesto`, i.Secuencia;
END //
DELIMITER ;
