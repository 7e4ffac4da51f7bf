-- The sale a credit comes from and its stamped CFDI 4.0 invoice (DSDatosParaFacturar40PPD, table VentaOrigen), the document its
-- payment receipts pay: the invoice's UUID, series, folio (0 when the sale has no stamped invoice), currency and rate. No row when
-- the sale does not exist.
DELIMITER //
CREATE OR REPLACE PROCEDURE sp_DatosVenta40PPD(IN Almacen INT, IN Caja INT, IN Operacion BIGINT)
BEGIN
    SELECT v.Almacen, v.Caja, v.Operacion, v.Cliente, v.`Version de factura`, COALESCE(f.folio, 0) AS Folio, COALESCE(f.serie, '') AS Serie,
           COALESCE(f.Complemento_UUID, '') AS Complemento_UUID, COALESCE(NULLIF(f.Moneda, ''), 'MXN') AS Moneda,
           COALESCE(NULLIF(f.TipoCambio, ''), '1') AS TipoCambio, f.total AS Total
    FROM AVI028V01 v
    LEFT JOIN Comprobante40 f ON f.Almacen = v.Almacen AND f.Caja = v.Caja AND f.Operacion = v.Operacion
                             AND f.Complemento_UUID > '' AND NOT f.Cancelada
    WHERE v.Almacen = Almacen AND v.Caja = Caja AND v.Operacion = Operacion
    ORDER BY f.Consecutivo DESC
    LIMIT 1;
END //
DELIMITER ;
