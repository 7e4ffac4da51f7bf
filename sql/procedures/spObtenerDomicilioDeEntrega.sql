-- The delivery address of a sale (evdeRia.clsMantOpCaja.ObtenerDomicilioDeEntrega; clsImprimirNota prints it on the
-- sales note). No row when the sale has none.
DELIMITER //
CREATE OR REPLACE PROCEDURE spObtenerDomicilioDeEntrega(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT d.Domicilio, d.`Entre calles`, d.Colonia, d.Municipio, d.Estado, d.Referencia, d.Recibe, d.Observaciones
    FROM AVI028DDE d
    WHERE d.Almacen = Almacen AND d.Caja = Caja AND d.Operacion = Operacion;
END //
DELIMITER ;
