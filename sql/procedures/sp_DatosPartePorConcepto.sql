-- The parts of the lines of a sale (evdeRia.clsFacturacion.DSDatosParaFacturar, table ParteXConcepto).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosPartePorConcepto(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT p.Secuencia, p.Parte, p.ClaveProdServ, p.NoIdentificacion, p.Cantidad, p.Unidad, p.Descripcion, p.ValorUnitario, p.Importe
    FROM AVI028PAR p
    WHERE p.Almacen = Almacen AND p.Caja = Caja AND p.Operacion = Operacion
    ORDER BY p.Secuencia, p.Parte;
END //
DELIMITER ;
