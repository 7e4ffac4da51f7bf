-- Opens the credit (receivable) of a sale sold on credit at the register (evdeRia.clsMantCXC.GrabaCuentasPorCobrar; clsVentas
-- ucCaja.RegistrarVenta with what clsCapturarPago's payment dialog handed): the customer, its number among the customer's credits, the
-- purchase order, how many instalments (the down payment counts as one) from which date, and the sale's total. PeriodoDeTiempo
-- is the days between instalments that the dialog gives; the credit keeps the period (AVI014PDT) of that length, as brariLia
-- reads it. The down payment and what is collected are its instalments (sp_GrabarCobros), so PagoInicial, TotalCobrado, Usuario
-- and FechaDeActualizacion are not kept here. Status row: Resultado 'OK' with the new Credito, or 'NOK' with "Codigo de error".
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_GrabarCuentasPorCobrar(IN Almacen INT, IN Caja INT, IN Operacion BIGINT, IN Cliente INT,
    IN OrdenDeCompra VARCHAR(10), IN CantidadDeAbonos INT, IN PeriodoDeTiempo INT, IN APartirDe VARCHAR(10), IN PagoInicial DOUBLE,
    IN TotalACobrar DOUBLE, IN TotalCobrado DOUBLE, IN Usuario VARCHAR(15), IN FechaDeActualizacion VARCHAR(10))
BEGIN
    DECLARE vCreditoCliente INT;
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, 0 AS Credito, Mensaje AS `Codigo de error`;
    END;
    SELECT COUNT(*) + 1 INTO vCreditoCliente FROM AVI043CXC c WHERE c.Cliente = Cliente;
    INSERT INTO AVI043CXC (Almacen, Caja, Operacion, CreditoCliente, Cliente, `Orden de compra`, `Cantidad de abonos`,
                           `Periodo de tiempo`, `A partir de`, `Total a cobrar`)
    VALUES (Almacen, Caja, Operacion, vCreditoCliente, Cliente,
            NULLIF(TRIM(OrdenDeCompra), ''), COALESCE(CantidadDeAbonos, 1),
            (SELECT MIN(p.Periodo) FROM AVI014PDT p WHERE p.`Equivalencia en dias` = PeriodoDeTiempo), APartirDe, COALESCE(TotalACobrar, 0));
    SELECT 'OK' AS Resultado, LAST_INSERT_ID() AS Credito, '' AS `Codigo de error`;
END //
DELIMITER ;
