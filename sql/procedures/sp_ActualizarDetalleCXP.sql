-- Saves one product line of a supplier's account (evdeRia.clsMantCXP.ActualizarDetalleCXP, jalsaRa.ucCapturaDeProductos)
-- and brings the account's totals up to date from its lines, as the capture shows them: Sub total the sum of
-- quantity x unit price, Total a pagar that plus transferred minus retained taxes. Status row: Resultado 'OK' / 'NOK'
-- with the error in "Codigo de error"; Llave is the line.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_ActualizarDetalleCXP(IN Proveedor INT, IN Cuenta INT, IN Secuencia INT, IN Producto VARCHAR(50),
    IN Descripcion VARCHAR(254), IN ProductoLocal VARCHAR(50), IN Cantidad DOUBLE, IN Unidad VARCHAR(255),
    IN ClaveProdServ VARCHAR(8), IN ClaveUnidad VARCHAR(5), IN PrecioUnitario DOUBLE, IN PrecioUnitarioConImpuestos DOUBLE,
    IN ImpuestosRetenidos DOUBLE, IN ImpuestosTrasladados DOUBLE, IN ImporteDeDescuento DOUBLE,
    IN ImporteDeAportacionExcenta DOUBLE, IN NumeroDeSerie VARCHAR(50), IN CantidadRecibida DOUBLE, IN Estado BOOLEAN,
    IN Recibido BOOLEAN, IN Fecha VARCHAR(10), IN MetodoDeImpacto INT)
BEGIN
    DECLARE Mensaje TEXT;
    DECLARE EXIT HANDLER FOR SQLEXCEPTION
    BEGIN
        GET DIAGNOSTICS CONDITION 1 Mensaje = MESSAGE_TEXT;
        SELECT 'NOK' AS Resultado, Secuencia AS Llave, Mensaje AS `Codigo de error`;
    END;
    REPLACE INTO AVI045PCP (Proveedor, Cuenta, Secuencia, Producto, Descripcion, `Producto local`, Cantidad, Unidad, ClaveProdServ,
        ClaveUnidad, `Precio unitario`, `Precio unitario con impuestos`, `Impuestos retenidos`, `Impuestos trasladados`,
        `Importe de descuento`, `Importe de aportacion excenta`, `Numero de serie`, `Cantidad recibida`, Estado, Recibido, Fecha,
        `Metodo de impacto`)
    VALUES (Proveedor, Cuenta, Secuencia, Producto, Descripcion, ProductoLocal, Cantidad, Unidad, ClaveProdServ, ClaveUnidad,
        PrecioUnitario, PrecioUnitarioConImpuestos, ImpuestosRetenidos, ImpuestosTrasladados, ImporteDeDescuento,
        ImporteDeAportacionExcenta, NumeroDeSerie, CantidadRecibida, Estado, Recibido, Fecha, MetodoDeImpacto);
    UPDATE AVI045CXP c
    JOIN (SELECT SUM(d.Cantidad * d.`Precio unitario`) AS SubTotal, SUM(d.`Importe de descuento`) AS Descuento,
                 SUM(d.`Impuestos trasladados`) AS Trasladados, SUM(d.`Impuestos retenidos`) AS Retenidos,
                 SUM(d.`Importe de aportacion excenta`) AS Excento
          FROM AVI045PCP d WHERE d.Proveedor = Proveedor AND d.Cuenta = Cuenta) t
    SET c.`Sub total` = t.SubTotal, c.`Importe de descuento` = t.Descuento, c.`Impuestos trasladados` = t.Trasladados,
        c.`Impuestos retenidos` = t.Retenidos, c.`Importe excento` = t.Excento,
        c.`Total a pagar` = t.SubTotal + t.Trasladados - t.Retenidos
    WHERE c.Proveedor = Proveedor AND c.Cuenta = Cuenta;
    SELECT 'OK' AS Resultado, Secuencia AS Llave, '' AS `Codigo de error`;
END //
DELIMITER ;
