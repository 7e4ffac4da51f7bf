-- One credit (evdeRia.clsFacturacion.DSDatosParaFacturar33PPD / 40PPD, table DatosCredito of clsFactura's payment receipts): the sale it
-- comes from (Almacen, Caja, Operacion), its customer and terms. No row when it does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ConsultaCuentasPorCobrarXCredito(IN Credito INT)
BEGIN
    SELECT c.Credito, c.Almacen, c.Caja, c.Operacion, c.Cliente, c.CreditoCliente, c.`Orden de compra`, c.`Cantidad de abonos`,
           c.`Periodo de tiempo`, c.`A partir de`, c.`Total a cobrar`
    FROM AVI043CXC c
    WHERE c.Credito = Credito;
END //
DELIMITER ;
