-- The customs entries of the parts of the lines of a sale (evdeRia.clsFacturacion.DSDatosParaFacturar, table AduanaXParte).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosInformacionAduanaPorParte(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT a.Secuencia, a.Parte, a.Pedimento
    FROM AVI028PIA a
    WHERE a.Almacen = Almacen AND a.Caja = Caja AND a.Operacion = Operacion
    ORDER BY a.Secuencia, a.Parte;
END //
DELIMITER ;
