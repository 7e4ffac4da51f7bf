-- One tax by its key (evdeRia.clsMantImpuestos.ConsultaDatosImpuesto, read by elneTor.ucImpuestos).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaDatosImpuesto(IN Llave INT)
BEGIN
    SELECT i.Llave, i.`Tipo de impuesto`, i.Impuesto, i.Descripcion, i.Porcentaje, i.Usuario, i.`Fecha de actualizacion`
    FROM AVI015IMP i WHERE i.Llave = Llave;
END //
DELIMITER ;
