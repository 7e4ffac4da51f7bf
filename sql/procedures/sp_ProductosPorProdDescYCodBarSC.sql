-- Products whose code or bar code starts with the search text, or whose description holds it ("%" joins words),
-- ordered by description (evdeRia.clsConsProductos.ConsultaProductosPorProdDescYCodBarSC, read by clsBuscarP's ucBuscarP).
-- The text arrives as NChar(58), padded with spaces, hence the TRIM.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ProductosPorProdDescYCodBarSC(IN CadenaDeBusqueda VARCHAR(58))
BEGIN
    DECLARE Criterio VARCHAR(58) DEFAULT TRIM(CadenaDeBusqueda);
    SELECT p.Producto, p.Descripcion, p.`Codigo de barras`
    FROM AVI010PRO p
    WHERE p.Producto LIKE CONCAT(Criterio, '%')
       OR p.Descripcion LIKE CONCAT('%', Criterio, '%')
       OR p.`Codigo de barras` LIKE CONCAT(Criterio, '%')
    ORDER BY p.Descripcion, p.Producto;
END //
DELIMITER ;
