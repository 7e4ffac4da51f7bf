-- A customer's sales, invoiced ones (Facturadas = 1: a Numero de Factura) or those without invoice (0), newest first
-- (evdeRia.clsMantOpCaja.DatosVentasDiariasXClienteFacturadas; brireBex.ucClientes' invoices tab).
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_VentasPorClienteConOSinFactura(IN Cliente INT, IN Facturadas INT)
BEGIN
    SELECT ROW_NUMBER() OVER (ORDER BY v.`Fecha de venta` DESC, v.`Hora de venta` DESC, v.Operacion DESC) AS Secuencia,
           v.Almacen, v.Caja, v.Operacion, v.Cliente, c.Nombre, v.`Fecha de venta`, v.`Hora de venta`,
           v.`Global de importe de venta`, v.`Numero de Factura`
    FROM AVI028V01 v
    LEFT JOIN AVI023CLI c ON c.Cliente = v.Cliente
    WHERE v.Cliente = Cliente AND (v.`Numero de Factura` > 0) = (Facturadas = 1)
    ORDER BY Secuencia;
END //
DELIMITER ;
