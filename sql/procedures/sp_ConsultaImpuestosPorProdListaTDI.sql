-- The taxes of one kind (R/T) that a product carries in a list, blank places left out (evdeRia.clsMantImpuestos.
-- ConsultaImpuestosPorProdListaTDI): clsCapturarPrecios.ucCapturarPrecios marks them in its tax grids by ClaveImpuesto and the
-- rate's key (Porcentaje, also as LlaveToC).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaImpuestosPorProdListaTDI(IN Producto VARCHAR(50), IN Lista INT, IN TipoDeImpuesto VARCHAR(1))
BEGIN
    SELECT i.Producto, i.Lista, i.Secuencia, i.`Tipo de impuesto`, i.ClaveImpuesto, i.Impuesto, i.Porcentaje,
           i.Porcentaje AS LlaveToC, i.Tasa, i.`Impuesto calculado`, i.`Impuesto fijo`
    FROM AVI010PLI i
    WHERE i.Producto = TRIM(Producto) AND i.Lista = Lista AND i.`Tipo de impuesto` = TipoDeImpuesto
      AND TRIM(i.ClaveImpuesto) <> ''
    ORDER BY i.Secuencia;
END //
DELIMITER ;
