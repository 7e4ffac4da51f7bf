-- One price-list percentage by its list number (evdeRia.clsMantPorcGenerales.ConsultaDatosPorcGenerales);
-- no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPorcGenerales(IN Lista INT)
BEGIN
    SELECT p.Lista, p.Descripcion, p.Porcentaje, p.Signo, p.`Mostrar como opcion de precio`,
           p.`Cantidad de producto`, p.Usuario, p.`Fecha de actualizacion`
    FROM AVI015PLP p
    WHERE p.Lista = Lista;
END //
DELIMITER ;
