-- One cash voucher of a register (evdeRia.clsMantValesDeCaja.ConsultaDatosVDC, from aviValeDeCaja and its printing
-- class clsImprimirVDC); no row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosValeDeCaja(IN Almacen INT, IN Caja INT, IN ValeDeCaja INT)
BEGIN
    SELECT v.Almacen, v.Caja, v.`Vale de caja`, v.`Nombre del cliente`, v.Concepto, v.Valor, v.Fecha, v.Hora,
           v.Usuario, v.Activo
    FROM AVI003VDC v
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.`Vale de caja` = ValeDeCaja;
END //
DELIMITER ;
