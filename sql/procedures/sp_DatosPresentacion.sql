-- One presentation by its number (evdeRia.clsMantPresentaciones.ConsultaDatosPresentaciones); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPresentacion(IN Presentacion INT)
BEGIN
    SELECT p.Presentacion, p.Descripcion, p.`Permite fracciones`, p.`Permitir cambiar cantidad de producto`,
           p.`Permitir cambiar importe del producto`, p.`Permitir cambiar descripcion del producto`,
           p.Usuario, p.`Fecha de actualizacion`
    FROM AVI009PRE p
    WHERE p.Presentacion = Presentacion;
END //
DELIMITER ;
