-- The colonias of one postal code with their state, municipality and locality, by name
-- (evdeRia.clsConsColonias.BuscarColoniasPorCP for bridaTra.frmBuscarPorCP). The caller passes the code
-- as a number turned into text, so "01000" arrives as "1000": it is padded back to five digits.
DELIMITER //
CREATE OR REPLACE PROCEDURE spObtenerColoniasPorCodigoPostal(IN CodigoPostal VARCHAR(5))
BEGIN
    SELECT c.Estado, e.Nombre AS NombreEstado, c.Municipio, m.Nombre AS NombreMunicipio,
           c.Colonia, c.Nombre AS NombreColonia, c.CodigoPostal, c.Localidad, l.Nombre AS NombreLocalidad
    FROM Colonias c
    LEFT JOIN Estados e ON e.Pais = c.Pais AND e.Estado = c.Estado
    LEFT JOIN Municipios m ON m.Estado = c.Estado AND m.Municipio = c.Municipio
    LEFT JOIN Localidades l ON l.Estado = c.Estado AND l.Localidad = c.Localidad
    WHERE c.CodigoPostal = LPAD(TRIM(CodigoPostal), 5, '0')
    ORDER BY c.Nombre;
END //
DELIMITER ;
