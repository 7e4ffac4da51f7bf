-- The stock report's rows (belvaTra.clsRptExistencias, table "Lista" of rpt16exi.rpt / rpt16exi2.rpt): the stock of one
-- store, of the products whose description starts with Letra ('' is all), of one product or all (Producto 0) and of
-- one brand or all (Marca 0), sorted by description (Orden 'D') or by product code ('P').
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_RptExistencias(IN Letra VARCHAR(10), IN Almacen INT, IN Producto INT, IN Marca INT, IN Orden CHAR(1))
BEGIN
    SELECT p.Producto, p.Descripcion, p.Marca, m.Descripcion AS `Descripcion de la marca`, e.Anaquel,
           e.`Stock minimo`, e.`Stock maximo`, e.Existencia
    FROM AVI010EXI e
    JOIN AVI010PRO p ON p.Producto = e.Producto
    LEFT JOIN AVI013MAR m ON m.Marca = p.Marca
    WHERE e.Almacen = Almacen
      AND p.Descripcion COLLATE utf8mb4_spanish_ci LIKE CONCAT(Letra, '%')
      AND (Producto = 0 OR p.Producto = CAST(Producto AS CHAR))
      AND (Marca = 0 OR p.Marca = Marca)
    ORDER BY CASE WHEN Orden = 'P' THEN p.Producto ELSE p.Descripcion END COLLATE utf8mb4_spanish_ci, p.Producto;
END //
DELIMITER ;
