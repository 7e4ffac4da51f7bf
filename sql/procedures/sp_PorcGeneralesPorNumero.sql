-- Every price-list percentage by list number, with its sign applied to Porcentaje (evdeRia.clsMantPorcGenerales.
-- ConsultaPorcGeneralesPorNumero): clsCapturarPrecios.ucCapturarPrecios gives a product one row per list and charts the percentages.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_PorcGeneralesPorNumero()
BEGIN
    SELECT p.Lista, p.Descripcion, IF(p.Signo = '-', -ABS(p.Porcentaje), ABS(p.Porcentaje)) AS Porcentaje, p.Signo,
           p.`Mostrar como opcion de precio`, p.`Cantidad de producto`
    FROM AVI015PLP p
    ORDER BY p.Lista;
END //
DELIMITER ;
