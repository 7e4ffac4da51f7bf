-- One supplier by number (evdeRia.clsMantProveedores.ConsultaDatosProveedores, fendaRex.ucCXPDiaria before a payment).
-- PersonaFisicaOMoral: 'M' for a 12-character RFC, 'F' for 13, else ''.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosProveedor(IN Proveedor INT)
BEGIN
    SELECT p.*,
           CASE CHAR_LENGTH(TRIM(COALESCE(p.RFC, ''))) WHEN 12 THEN 'M' WHEN 13 THEN 'F' ELSE '' END AS PersonaFisicaOMoral
    FROM AVI014PRV p
    WHERE p.Proveedor = Proveedor;
END //
DELIMITER ;
